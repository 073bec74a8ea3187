' Builds display messages by joining fixed text fragments from StringTable with values passed in
' by the caller and with type strings from ObjectTypeStrings, PopularObjectTypes, WmiObjectTypes
' and LocalizedStrings. Every property except strFrInterfaceDot reads
' Helpers.AppHelper.IsDutchInterface on each Get and picks one of two fragment sets, so nothing is
' cached and a change to that flag shows on the next read. In both branches of every parameterized
' property, strText1, strText2 and so on appear in parameter order, but the two branches can
' differ in fragment count and in which type strings they include. Many templates share fragments
' such as kfy, lny, ozp/ozt and ozq/ozu, so editing one fragment in StringTable changes every
' message that uses it.
Namespace Localization
    Friend Module LocalizedStrings2
        ''' <summary>
        ''' The result is an opening fragment (per or pes), the event viewer type string, lns, the
        ''' caller's text and the closing pep. Only the opening fragment differs between the
        ''' branches. With strText1 = "X", the English result is pes() &amp; type &amp; lns() &amp;
        ''' "X" &amp; pep(). In this module lns and pep are used only here and in
        ''' strFrInterfaceSingleWritten, so an edit to either one changes both messages.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceEventMultipleWritten(ByVal strText1 As String) As String
            Get
                ' The flag is read on every Get and is not stored, so after the interface language
                ' is switched, the next read of any property here takes the other branch with no
                ' reset needed.
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.per() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.lns() & strText1 & StringTable.pep()
                Else
                    'English
                    Return StringTable.pes() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.lns() & strText1 & StringTable.pep()
                End If
            End Get
        End Property
        ''' <summary>
        ''' Same layout as strFrInterfaceEventMultipleWritten, with peo and peq as the opening
        ''' fragments in place of per and pes.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceSingleWritten(ByVal strText1 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.peo() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.lns() & strText1 & StringTable.pep()
                Else
                    'English
                    Return StringTable.peq() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.lns() & strText1 & StringTable.pep()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This property takes no arguments and returns a single fragment. The Dutch fragment pce
        ''' is also the fragment placed after the password string in
        ''' strFrInterfacePasswordofonhasbeenresetindomain, so editing pce in StringTable changes
        ''' both. The English fragment pen is not used anywhere else in this module.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceSpaceFromSpace() As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pce()
                Else
                    'English
                    Return StringTable.pen()
                End If
            End Get
        End Property
        ''' <summary>
        ''' ozp and ozt are the fragments that the from/to templates below put between the old value
        ''' and the new value, for example in strFrInterfaceFilecopiedfromto and
        ''' strFrInterfaceOwnerofhasbeenchangedfromto. This property and those messages therefore
        ''' change together when either fragment is edited.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceSpaceToSpace() As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.ozp()
                Else
                    'English
                    Return StringTable.ozt()
                End If
            End Get
        End Property
        ''' <summary>
        ''' pel and pem appear nowhere else in this module. The in-domain templates below put ozq or
        ''' ozu before the domain value instead, so changing this property leaves those messages as
        ''' they are.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceInDomainSpace() As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pel()
                Else
                    'English
                    Return StringTable.pem()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This is the only property with no language branch: kfy is returned as is for both
        ''' interfaces. kfy is also the closing fragment of most parameterized templates in this
        ''' module, so any edit to kfy changes how both the Dutch and the English messages end.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceDot() As String
            Get
                Return StringTable.kfy()
            End Get
        End Property
        ''' <summary>
        ''' This is a plain fragment pair with no arguments. Neither pej nor pek is used by any
        ''' composed template in this module, so editing them affects only this property.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceNothingToNothing() As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pej()
                Else
                    'English
                    Return StringTable.pek()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This has the same shape as strFrInterfaceNothingToNothing: no parameters, and the Dutch
        ''' fragment peh or the English fragment pei is returned with nothing appended.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceNeverToNever() As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.peh()
                Else
                    'English
                    Return StringTable.pei()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This is a standalone pair with no arguments: pef for Dutch, peg for English. Neither
        ''' fragment is reused elsewhere in this module.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceFalseToFalse() As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pef()
                Else
                    'English
                    Return StringTable.peg()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This is a standalone pair with no arguments: ped for Dutch, pee for English. Neither
        ''' fragment is reused elsewhere in this module.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceTrueToTrue() As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.ped()
                Else
                    'English
                    Return StringTable.pee()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message opens with peb or pec, followed by the file type string, lny, the file value
        ''' and kfy. For strText1 = "log.txt", the English result is pec() &amp; file type &amp;
        ''' lny() &amp; "log.txt" &amp; kfy(). In many templates here, lny is the separator placed
        ''' between a type string and its value.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceSaveddatatofile(ByVal strText1 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.peb() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.lny() & strText1 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.pec() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.lny() & strText1 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' Unlike strFrInterfaceSaveddatatofile, no fragment comes before the type string, and pdz
        ''' or pea sits directly between the file type string and strText1 where other templates use
        ''' lny. The leading empty literal adds no characters, so the result starts with the file
        ''' type string.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceFiledeletedfrom(ByVal strText1 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    ' If strText1 is Nothing, the VB & operator treats it as an empty string, so
                    ' the result is the type string, pdz and kfy with nothing between them, and no
                    ' exception is thrown.
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pdz() & strText1 & StringTable.kfy()
                Else
                    'English
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pea() & strText1 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The two branches are built differently. The Dutch branch starts with the folder type
        ''' string and lny before strText1, while the English branch starts with pdo and has no
        ''' folder type string. Both then add the computer type string, lny, strText2, the domain
        ''' fragment (ozq or ozu), strText3 and kfy.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceDirectoryhasbeendeletedFromComputer(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    ' Between this Dutch template and the one in
                    ' strFrInterfaceDirectoryhasbeencreatedoncomputer, the only difference is the
                    ' fragment after strText1: pdx here, pdn there. In English the matching pair
                    ' is pdy and pdp.
                    Return "" & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.lny() & strText1 & StringTable.pdx() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.lny() & strText2 & StringTable.ozq() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.pdo() & strText1 & StringTable.pdy() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.lny() & strText2 & StringTable.ozu() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This uses the layout shared with the deleted and created variants below: the event
        ''' viewer type string, pca, the file type string, then pcz (Dutch) or pdb (English),
        ''' strText1, and a closing fragment that names the action. Only that last fragment differs
        ''' among the three, and here it is pdv or pdw.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceEventViewerLogFileonhasbeencleared(ByVal strText1 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.pca() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pcz() & strText1 & StringTable.pdv()
                Else
                    'English
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.pca() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pdb() & strText1 & StringTable.pdw()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This is the same as the cleared variant except that the closing fragment is pcv or pdu.
        ''' pcv is also the Dutch closing fragment of strFrInterfaceInheritancetohasbeenremoved and
        ''' its in-domain twin, so editing pcv in StringTable changes those messages too.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceEventViewerLogFileonhasbeendeleted(ByVal strText1 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.pca() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pcz() & strText1 & StringTable.pcv()
                Else
                    'English
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.pca() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pdb() & strText1 & StringTable.pdu()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This is the same as the cleared variant with pds or pdt as the closing fragment. Neither
        ''' fragment appears anywhere else in this module.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceEventViewerLogFileonhasbeencreated(ByVal strText1 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.pca() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pcz() & strText1 & StringTable.pds()
                Else
                    'English
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.pca() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pdb() & strText1 & StringTable.pdt()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message opens with pcr (Dutch) or pct (English), followed by strText1 and a closing
        ''' fragment. The copied, removed and restored variants share the opening and differ only in
        ''' the closing fragment: pcx/pcy, pcv/pcw and pcs/pcu. Their in-domain versions further
        ''' down reuse the same fragments and add the domain fragment and strText2 before the
        ''' closing.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceInheritancetohasbeencopied(ByVal strText1 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pcr() & strText1 & StringTable.pcx()
                Else
                    'English
                    Return StringTable.pct() & strText1 & StringTable.pcy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This has the same opening as the copied variant, with pcv or pcw as the closing
        ''' fragment. The Dutch pcv is shared with the Dutch event viewer deleted message.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceInheritancetohasbeenremoved(ByVal strText1 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pcr() & strText1 & StringTable.pcv()
                Else
                    'English
                    Return StringTable.pct() & strText1 & StringTable.pcw()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This has the same opening as the copied variant, with pcs or pcu as the closing
        ''' fragment. Neither fragment is used outside the two restored templates in this module.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceInheritancetohasbeenrestored(ByVal strText1 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pcr() & strText1 & StringTable.pcs()
                Else
                    'English
                    Return StringTable.pct() & strText1 & StringTable.pcu()
                End If
            End Get
        End Property
        ''' <summary>
        ''' For strText1 = "a.txt" and strText2 = "b.txt", the English result is file type &amp;
        ''' pdr() &amp; "a.txt" &amp; ozt() &amp; "b.txt" &amp; kfy(). Nothing here checks or
        ''' reorders the values, so passing the arguments in the wrong order swaps source and target
        ''' in the text.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceFilecopiedfromto(ByVal strText1 As String, ByVal strText2 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pdq() & strText1 & StringTable.ozp() & strText2 & StringTable.kfy()
                Else
                    'English
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pdr() & strText1 & StringTable.ozt() & strText2 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This is the counterpart of strFrInterfaceDirectoryhasbeendeletedFromComputer, with
        ''' pdn/pdp in place of pdx/pdy. The English branch again starts with pdo rather than the
        ''' folder type string, so in English strText1 has no lny before it.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceDirectoryhasbeencreatedoncomputer(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.lny() & strText1 & StringTable.pdn() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.lny() & strText2 & StringTable.ozq() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.pdo() & strText1 & StringTable.pdp() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.lny() & strText2 & StringTable.ozu() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message opens with pdl or pdm, followed by the file type string, lny, strText1, then
        ''' pab or pae, the computer type string, lny, strText2 and kfy. The pab/pae pair is the
        ''' same one that joins a value to the following computer or folder type string in
        ''' strFrInterfaceSharePropsInDomain, strFrInterfaceAddedtooncomputerindomain and the share
        ''' templates.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceDatahasbeenwrittentofileoncomputer(ByVal strText1 As String, ByVal strText2 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pdl() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.lny() & strText1 & StringTable.pab() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.lny() & strText2 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.pdm() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.lny() & strText1 & StringTable.pae() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.lny() & strText2 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This is like strFrInterfaceFilecopiedfromto without the file type string: pdj or pdk
        ''' opens, followed by strText1, ozp or ozt, strText2 and kfy.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceDatacopiedfromto(ByVal strText1 As String, ByVal strText2 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pdj() & strText1 & StringTable.ozp() & strText2 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.pdk() & strText1 & StringTable.ozt() & strText2 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The eight values are placed in parameter order. After kin and strText1, the fragment
        ''' pdd/pdg leads to strText2, then pab/pae, the folder type string, lny and strText3,
        ''' followed by pde/pdh and strText4, then pdf/pdi and strText5. The last three values use
        ''' the chain ozo, ozp, ozq (Dutch) or ozs, ozt, ozu (English) that the change templates
        ''' below also use, and kfy ends the message.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceSharePropsInDomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String, ByVal strText6 As String, ByVal strText7 As String, ByVal strText8 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.kin() & strText1 & StringTable.pdd() & strText2 & StringTable.pab() & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.lny() & strText3 & StringTable.pde() & strText4 & StringTable.pdf() & strText5 & StringTable.ozo() & strText6 & StringTable.ozp() & strText7 & StringTable.ozq() & strText8 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.kin() & strText1 & StringTable.pdg() & strText2 & StringTable.pae() & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.lny() & strText3 & StringTable.pdh() & strText4 & StringTable.pdi() & strText5 & StringTable.ozs() & strText6 & StringTable.ozt() & strText7 & StringTable.ozu() & strText8 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message is built from two event viewer file clauses joined by pda or pdc. Each
        ''' clause is the event viewer type string, pca, the file type string, then pcz or pdb and a
        ''' file value. strText1 fills the first clause, strText2 fills the second, and kfy closes
        ''' the message.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceEventViewerLogFileonhasbeenmergedwithEventViewerLogFileon(ByVal strText1 As String, ByVal strText2 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.pca() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pcz() & strText1 & StringTable.pda() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.pca() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pcz() & strText2 & StringTable.kfy()
                Else
                    'English
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.pca() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pdb() & strText1 & StringTable.pdc() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.pca() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pdb() & strText2 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This is the in-domain form of strFrInterfaceInheritancetohasbeencopied. After strText1
        ''' comes ozq or ozu and then strText2, followed by the same closing pcx or pcy.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceInheritancetoindomainhasbeencopied(ByVal strText1 As String, ByVal strText2 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pcr() & strText1 & StringTable.ozq() & strText2 & StringTable.pcx()
                Else
                    'English
                    Return StringTable.pct() & strText1 & StringTable.ozu() & strText2 & StringTable.pcy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This is the in-domain form of the removed variant: pcr/pct, strText1, ozq/ozu, strText2,
        ''' then the closing pcv or pcw.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceInheritancetoindomainhasbeenremoved(ByVal strText1 As String, ByVal strText2 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pcr() & strText1 & StringTable.ozq() & strText2 & StringTable.pcv()
                Else
                    'English
                    Return StringTable.pct() & strText1 & StringTable.ozu() & strText2 & StringTable.pcw()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This is the in-domain form of the restored variant: pcr/pct, strText1, ozq/ozu,
        ''' strText2, then the closing pcs or pcu.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceInheritancetoindomainhasbeenrestored(ByVal strText1 As String, ByVal strText2 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pcr() & strText1 & StringTable.ozq() & strText2 & StringTable.pcs()
                Else
                    'English
                    Return StringTable.pct() & strText1 & StringTable.ozu() & strText2 & StringTable.pcu()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message is the rule type string, lny, strText1, then pbf or pbk and strText2, closed
        ''' by kfy. The same pbf/pbk pair sits before the target value in
        ''' strFrInterfaceRulehasbeenaddedtoindomain and
        ''' strFrInterfaceRegistryValueonhasbeenaddedtoindomain. In
        ''' strFrInterfaceAddedtooncomputerindomain, the Dutch branch keeps pbf there but the
        ''' English branch uses ozt.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceRulehasbeenaddedto(ByVal strText1 As String, ByVal strText2 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeRule & StringTable.lny() & strText1 & StringTable.pbf() & strText2 & StringTable.kfy()
                Else
                    'English
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeRule & StringTable.lny() & strText1 & StringTable.pbk() & strText2 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This has the same layout as the added variant, with pba or pbj before strText2. The
        ''' Dutch pba is shared by several removal and deletion templates below, while the English
        ''' side varies between pbj, pbb and pbe, so the Dutch and English fragments do not map one
        ''' to one.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceRulehasbeenremovedfrom(ByVal strText1 As String, ByVal strText2 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeRule & StringTable.lny() & strText1 & StringTable.pba() & strText2 & StringTable.kfy()
                Else
                    'English
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeRule & StringTable.lny() & strText1 & StringTable.pbj() & strText2 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message starts with the password string from LocalizedStrings, then
        ''' StringTable.DecodeText4898Len10 (Dutch) or StringTable.DecodeText1626Len8 (English),
        ''' strText1, lny, strText2, pcf or pch, strText3 and kfy.
        ''' </summary>
        Public ReadOnly Property strFrInterfacePasswordofhasbeenresetindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    ' The closing pcf/pch pair matches
                    ' strFrInterfacePasswordofonhasbeenresetindomain. That property differs by
                    ' using pce/pcg after the password string and ozn/ozr in place of lny.
                    Return "" & LocalizedStrings.strFrPassword & StringTable.DecodeText4898Len10() & strText1 & StringTable.lny() & strText2 & StringTable.pcf() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return "" & LocalizedStrings.strFrPassword & StringTable.DecodeText1626Len8() & strText1 & StringTable.lny() & strText2 & StringTable.pch() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' There is no opening fragment, so the result starts with strText1. strText1 is joined to
        ''' strText2 by the same lny separator that follows type strings elsewhere in this module,
        ''' pcp or pcq comes before strText3, and kfy closes.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceObjecthasbeendisabledindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return strText1 & StringTable.lny() & strText2 & StringTable.pcp() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return strText1 & StringTable.lny() & strText2 & StringTable.pcq() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This has the same layout as the disabled variant, with pcn or pco in place of pcp or
        ''' pcq. No other part of the message differs.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceObjecthasbeenenabledindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return strText1 & StringTable.lny() & strText2 & StringTable.pcn() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return strText1 & StringTable.lny() & strText2 & StringTable.pco() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The Dutch branch opens with pcm and the English branch with pal. pal is also the English
        ''' opening of strFrInterfaceRegistrykeyonhasbeensetfromtoindomain, whose Dutch opening is
        ''' pak, so an edit to pal changes two English messages but only one Dutch message. The
        ''' pbp/pbq pair before strText2 is shared with the created templates for processes and
        ''' services.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceRegistrykeyhasbeencreatedonindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pcm() & strText1 & StringTable.pbp() & strText2 & StringTable.ozq() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.pal() & strText1 & StringTable.pbq() & strText2 & StringTable.ozu() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message is kin, strText1, ozn or ozr, strText2, pck or pcl, strText3 and kfy. The
        ''' ozn/ozr pair joins a value to the value after it in many templates below, so editing it
        ''' affects all of them.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceonhasbeendisabledindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.kin() & strText1 & StringTable.ozn() & strText2 & StringTable.pck() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.kin() & strText1 & StringTable.ozr() & strText2 & StringTable.pcl() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This has the same layout as the disabled variant, with pci or pcj before strText3 in
        ''' place of pck or pcl.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceonhasbeenenabledindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.kin() & strText1 & StringTable.ozn() & strText2 & StringTable.pci() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.kin() & strText1 & StringTable.ozr() & strText2 & StringTable.pcj() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message is the password string, then pce or pcg, strText1, ozn or ozr, strText2, pcf
        ''' or pch, strText3 and kfy. Because pce is also what strFrInterfaceSpaceFromSpace returns
        ''' in Dutch, an edit to pce shows up in both places.
        ''' </summary>
        Public ReadOnly Property strFrInterfacePasswordofonhasbeenresetindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & LocalizedStrings.strFrPassword & StringTable.pce() & strText1 & StringTable.ozn() & strText2 & StringTable.pcf() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return "" & LocalizedStrings.strFrPassword & StringTable.pcg() & strText1 & StringTable.ozr() & strText2 & StringTable.pch() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This follows the layout of strFrInterfaceRegistrykeyhasbeencreatedonindomain, but kin
        ''' replaces the registry opening fragment, so it is the same opening that the enabled and
        ''' disabled templates use.
        ''' </summary>
        Public ReadOnly Property strFrInterfacehasbeencreatedonindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.kin() & strText1 & StringTable.pbp() & strText2 & StringTable.ozq() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.kin() & strText1 & StringTable.pbq() & strText2 & StringTable.ozu() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' After the file type string come pcb or pcd and strText1, then ozo/ozs and strText2, then
        ''' ozp/ozt and strText3, and pcc closes both branches instead of kfy. With the values
        ''' "log", "512" and "1024", the English result is event viewer type &amp; pca() &amp; file
        ''' type &amp; pcd() &amp; "log" &amp; ozs() &amp; "512" &amp; ozt() &amp; "1024" &amp;
        ''' pcc(). The values arrive as text, so the caller does any number formatting.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceEventViewerLogFilesizeonhasbeenchangedfromtoKB(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.pca() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pcb() & strText1 & StringTable.ozo() & strText2 & StringTable.ozp() & strText3 & StringTable.pcc()
                Else
                    'English
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.pca() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pcd() & strText1 & StringTable.ozs() & strText2 & StringTable.ozt() & strText3 & StringTable.pcc()
                End If
            End Get
        End Property
        ''' <summary>
        ''' There is no opening fragment: strText1, lny, strText2, ozn/ozr, strText3, and the
        ''' message ends with pby or pbz rather than kfy.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceServicehasbeensettoanunknownstate(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return strText1 & StringTable.lny() & strText2 & StringTable.ozn() & strText3 & StringTable.pby()
                Else
                    'English
                    Return strText1 & StringTable.lny() & strText2 & StringTable.ozr() & strText3 & StringTable.pbz()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This is strFrInterfaceRulehasbeenaddedto with ozq or ozu and strText3 added before the
        ''' final kfy.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceRulehasbeenaddedtoindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeRule & StringTable.lny() & strText1 & StringTable.pbf() & strText2 & StringTable.ozq() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeRule & StringTable.lny() & strText1 & StringTable.pbk() & strText2 & StringTable.ozu() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This is strFrInterfaceRulehasbeenremovedfrom with ozq or ozu and strText3 added before
        ''' the final kfy.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceRulehasbeenremovedfromindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeRule & StringTable.lny() & strText1 & StringTable.pba() & strText2 & StringTable.ozq() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return "" & ObjectTypeStrings.strFrPopularObjTypeRule & StringTable.lny() & strText1 & StringTable.pbj() & strText2 & StringTable.ozu() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The Dutch branch opens with pbx and the English branch with pay. The in-domain variant
        ''' below shares the English pay but uses pax in Dutch. The values follow with ozo/ozs
        ''' before the old value and ozp/ozt before the new value.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceOwnerofhasbeenchangedfromto(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pbx() & strText1 & StringTable.ozo() & strText2 & StringTable.ozp() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.pay() & strText1 & StringTable.ozs() & strText2 & StringTable.ozt() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The four values are in parameter order: strText1 and strText2 joined by lny, then pbv or
        ''' pbw, strText3, ozq or ozu, strText4 and kfy.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceObjecthasbeendeletedfromindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return strText1 & StringTable.lny() & strText2 & StringTable.pbv() & strText3 & StringTable.ozq() & strText4 & StringTable.kfy()
                Else
                    'English
                    Return strText1 & StringTable.lny() & strText2 & StringTable.pbw() & strText3 & StringTable.ozu() & strText4 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This has the same layout as the deleted variant, with pbt or pbu after strText2.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceObjecthasbeencreatedindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return strText1 & StringTable.lny() & strText2 & StringTable.pbt() & strText3 & StringTable.ozq() & strText4 & StringTable.kfy()
                Else
                    'English
                    Return strText1 & StringTable.lny() & strText2 & StringTable.pbu() & strText3 & StringTable.ozu() & strText4 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This has the same layout as the deleted variant, with pbr or pbs after strText2.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceObjecthasbeenrestoredindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return strText1 & StringTable.lny() & strText2 & StringTable.pbr() & strText3 & StringTable.ozq() & strText4 & StringTable.kfy()
                Else
                    'English
                    Return strText1 & StringTable.lny() & strText2 & StringTable.pbs() & strText3 & StringTable.ozu() & strText4 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message starts with WmiObjectTypes.strFrPopularObjTypeService, then lny and
        ''' strText1. The Dutch branch uses pba, shared with other removal templates, while the
        ''' English branch uses pbb, shared with strFrInterfacehasbeendeletedonindomain.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceObjecthasbeendeletedindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & WmiObjectTypes.strFrPopularObjTypeService & StringTable.lny() & strText1 & StringTable.pba() & strText2 & StringTable.ozq() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return "" & WmiObjectTypes.strFrPopularObjTypeService & StringTable.lny() & strText1 & StringTable.pbb() & strText2 & StringTable.ozu() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message is the process type string, lny, strText1, ozw or ozy, strText2, pbp or pbq,
        ''' strText3, ozq or ozu, strText4 and kfy. The ozw/ozy pair after strText1 is shared with
        ''' the terminated and priority templates.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceProcesswithprocessIDhasbeencreatedonindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & WmiObjectTypes.strFrPopularObjTypeProcess & StringTable.lny() & strText1 & StringTable.ozw() & strText2 & StringTable.pbp() & strText3 & StringTable.ozq() & strText4 & StringTable.kfy()
                Else
                    'English
                    Return "" & WmiObjectTypes.strFrPopularObjTypeProcess & StringTable.lny() & strText1 & StringTable.ozy() & strText2 & StringTable.pbq() & strText3 & StringTable.ozu() & strText4 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message is the service type string, lny, strText1, pbp or pbq, strText2, ozq or ozu,
        ''' strText3 and kfy. Its created fragment matches the process and registry key created
        ''' templates.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceObjectonhasbeencreatedindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & WmiObjectTypes.strFrPopularObjTypeService & StringTable.lny() & strText1 & StringTable.pbp() & strText2 & StringTable.ozq() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return "" & WmiObjectTypes.strFrPopularObjTypeService & StringTable.lny() & strText1 & StringTable.pbq() & strText2 & StringTable.ozu() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This has the same layout as the created service variant, with pbn or pbo after strText1.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceObjectonhasbeenchangedindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & WmiObjectTypes.strFrPopularObjTypeService & StringTable.lny() & strText1 & StringTable.pbn() & strText2 & StringTable.ozq() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return "" & WmiObjectTypes.strFrPopularObjTypeService & StringTable.lny() & strText1 & StringTable.pbo() & strText2 & StringTable.ozu() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message is the process type string, lny, strText1, ozw/ozy, strText2, ozn/ozr,
        ''' strText3, pbl/pbm, strText4 and kfy. It has four values, with ozn/ozr coming before the
        ''' third.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceProcesswithprocessIDonhasbeenterminatedindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & WmiObjectTypes.strFrPopularObjTypeProcess & StringTable.lny() & strText1 & StringTable.ozw() & strText2 & StringTable.ozn() & strText3 & StringTable.pbl() & strText4 & StringTable.kfy()
                Else
                    'English
                    Return "" & WmiObjectTypes.strFrPopularObjTypeProcess & StringTable.lny() & strText1 & StringTable.ozy() & strText2 & StringTable.ozr() & strText3 & StringTable.pbm() & strText4 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message opens with pbh or pbi, followed by strText1, ozn/ozr, strText2, pbf/pbk,
        ''' strText3, ozq/ozu, strText4 and kfy. The opening is shared with the deleted registry
        ''' value variant.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceRegistryValueonhasbeenaddedtoindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pbh() & strText1 & StringTable.ozn() & strText2 & StringTable.pbf() & strText3 & StringTable.ozq() & strText4 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.pbi() & strText1 & StringTable.ozr() & strText2 & StringTable.pbk() & strText3 & StringTable.ozu() & strText4 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This uses the same opening, pbh or pbi, then strText1, pba or pbj, strText2, ozq or ozu,
        ''' strText3 and kfy. It has three values and no ozn/ozr joining fragment.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceRegistryValueonhasbeendeletedindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pbh() & strText1 & StringTable.pba() & strText2 & StringTable.ozq() & strText3 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.pbi() & strText1 & StringTable.pbj() & strText2 & StringTable.ozu() & strText3 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The Dutch branch uses pbc then pbf, while the English branch uses pbg then ozt. After
        ''' that, both add pab or pae, the computer type string, lny, strText3, the domain fragment,
        ''' strText4 and kfy.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceAddedtooncomputerindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pbc() & strText1 & StringTable.pbf() & strText2 & StringTable.pab() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.lny() & strText3 & StringTable.ozq() & strText4 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.pbg() & strText1 & StringTable.ozt() & strText2 & StringTable.pae() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.lny() & strText3 & StringTable.ozu() & strText4 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The Dutch branch keeps the same pbc opening as the added variant with pba after
        ''' strText1, while the English branch has its own pair, pbd and pbe. The rest of the
        ''' message matches the added variant.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceRemovedfromoncomputerindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pbc() & strText1 & StringTable.pba() & strText2 & StringTable.pab() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.lny() & strText3 & StringTable.ozq() & strText4 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.pbd() & strText1 & StringTable.pbe() & strText2 & StringTable.pae() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.lny() & strText3 & StringTable.ozu() & strText4 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' kin opens both branches, and paz follows strText1 in both languages. Only pba/pbb and
        ''' ozq/ozu differ between the branches.
        ''' </summary>
        Public ReadOnly Property strFrInterfacehasbeendeletedonindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.kin() & strText1 & StringTable.paz() & strText2 & StringTable.pba() & strText3 & StringTable.ozq() & strText4 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.kin() & strText1 & StringTable.paz() & strText2 & StringTable.pbb() & strText3 & StringTable.ozu() & strText4 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message is pax or pay, strText1, ozq/ozu, strText2, then ozo/ozs, the old value
        ''' strText3, ozp/ozt, the new value strText4, and kfy. The domain fragment comes before the
        ''' from/to pair here, unlike the ordering in the other change templates.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceOwnerofindomainhasbeenchangedfromto(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pax() & strText1 & StringTable.ozq() & strText2 & StringTable.ozo() & strText3 & StringTable.ozp() & strText4 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.pay() & strText1 & StringTable.ozu() & strText2 & StringTable.ozs() & strText3 & StringTable.ozt() & strText4 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message is strText1, lny, strText2, pav or paw, strText3, ozp or ozt, strText4, ozq
        ''' or ozu, strText5 and kfy. There is no from fragment, so strText3 follows the moved
        ''' fragment directly.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceObjecthasbeenmovedfromtoindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return strText1 & StringTable.lny() & strText2 & StringTable.pav() & strText3 & StringTable.ozp() & strText4 & StringTable.ozq() & strText5 & StringTable.kfy()
                Else
                    'English
                    Return strText1 & StringTable.lny() & strText2 & StringTable.paw() & strText3 & StringTable.ozt() & strText4 & StringTable.ozu() & strText5 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The five values are in order: strText1 and strText2 joined by lny, ozn or ozr before
        ''' strText3, pat or pau before strText4, then ozq or ozu, strText5 and kfy.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceObjectonhasbeenindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return strText1 & StringTable.lny() & strText2 & StringTable.ozn() & strText3 & StringTable.pat() & strText4 & StringTable.ozq() & strText5 & StringTable.kfy()
                Else
                    'English
                    Return strText1 & StringTable.lny() & strText2 & StringTable.ozr() & strText3 & StringTable.pau() & strText4 & StringTable.ozu() & strText5 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This has the same layout as strFrInterfaceObjectonhasbeenindomain, with par or pas in
        ''' place of pat or pau.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceObjectonhasbeensettoindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return strText1 & StringTable.lny() & strText2 & StringTable.ozn() & strText3 & StringTable.par() & strText4 & StringTable.ozq() & strText5 & StringTable.kfy()
                Else
                    'English
                    Return strText1 & StringTable.lny() & strText2 & StringTable.ozr() & strText3 & StringTable.pas() & strText4 & StringTable.ozu() & strText5 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message is pap or paq, then the full chain ozn, ozo, ozp, ozq (Dutch) or ozr, ozs,
        ''' ozt, ozu (English) between strText1 through strText5. For "svc", "pc1", "Auto",
        ''' "Manual", "dom", the English result is paq() &amp; "svc" &amp; ozr() &amp; "pc1" &amp;
        ''' ozs() &amp; "Auto" &amp; ozt() &amp; "Manual" &amp; ozu() &amp; "dom" &amp; kfy().
        ''' </summary>
        Public ReadOnly Property strFrInterfaceStartModeofonhasbeenchangedfromtoindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pap() & strText1 & StringTable.ozn() & strText2 & StringTable.ozo() & strText3 & StringTable.ozp() & strText4 & StringTable.ozq() & strText5 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.paq() & strText1 & StringTable.ozr() & strText2 & StringTable.ozs() & strText3 & StringTable.ozt() & strText4 & StringTable.ozu() & strText5 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This uses the same five-value chain as the start mode template, opening with pan or pao.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceCommandlineofonhasbeenchangedfromtoindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pan() & strText1 & StringTable.ozn() & strText2 & StringTable.ozo() & strText3 & StringTable.ozp() & strText4 & StringTable.ozq() & strText5 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.pao() & strText1 & StringTable.ozr() & strText2 & StringTable.ozs() & strText3 & StringTable.ozt() & strText4 & StringTable.ozu() & strText5 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The Dutch branch follows the standard chain after pak. In the English branch, after pal,
        ''' pam stands before strText3 where other English chains use ozs, so the English from
        ''' fragment differs here alone.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceRegistrykeyonhasbeensetfromtoindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.pak() & strText1 & StringTable.ozn() & strText2 & StringTable.ozo() & strText3 & StringTable.ozp() & strText4 & StringTable.ozq() & strText5 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.pal() & strText1 & StringTable.ozr() & strText2 & StringTable.pam() & strText3 & StringTable.ozt() & strText4 & StringTable.ozu() & strText5 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The Dutch branch places the folder type string and lny after a second pab, while the
        ''' English branch uses paf before strText3 and has no folder type string. Both branches
        ''' then add pac or pag, strText4, pai or paj, strText5 and kfy.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceShareoncomputerondirectorywithpathhasbeencreatedindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.lny() & strText1 & StringTable.pab() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.lny() & strText2 & StringTable.pab() & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.lny() & strText3 & StringTable.pac() & strText4 & StringTable.pai() & strText5 & StringTable.kfy()
                Else
                    'English
                    Return "" & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.lny() & strText1 & StringTable.pae() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.lny() & strText2 & StringTable.paf() & strText3 & StringTable.pag() & strText4 & StringTable.paj() & strText5 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' This is identical to the created share variant except for the fragment before strText5:
        ''' pad or pah in place of pai or paj.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceShareoncomputerondirectorywithpathhasbeendeletedindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return "" & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.lny() & strText1 & StringTable.pab() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.lny() & strText2 & StringTable.pab() & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.lny() & strText3 & StringTable.pac() & strText4 & StringTable.pad() & strText5 & StringTable.kfy()
                Else
                    'English
                    Return "" & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.lny() & strText1 & StringTable.pae() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.lny() & strText2 & StringTable.paf() & strText3 & StringTable.pag() & strText4 & StringTable.pah() & strText5 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message is kin, strText1, ozz or paa, strText2, lny, strText3, then the
        ''' from/to/in-domain chain for strText4 through strText6, closed by kfy.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceofhasbeenchangedfromtoindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String, ByVal strText6 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.kin() & strText1 & StringTable.ozz() & strText2 & StringTable.lny() & strText3 & StringTable.ozo() & strText4 & StringTable.ozp() & strText5 & StringTable.ozq() & strText6 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.kin() & strText1 & StringTable.paa() & strText2 & StringTable.lny() & strText3 & StringTable.ozs() & strText4 & StringTable.ozt() & strText5 & StringTable.ozu() & strText6 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The message opens with ozv or ozx before the process type string, then lny, strText1,
        ''' ozw/ozy, strText2, ozn/ozr, strText3, and the from/to/in-domain chain for the remaining
        ''' three values.
        ''' </summary>
        Public ReadOnly Property strFrInterfacePriorityofprocesswithprocessIDonhasbeenchangedfromtoindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String, ByVal strText6 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.ozv() & WmiObjectTypes.strFrPopularObjTypeProcess & StringTable.lny() & strText1 & StringTable.ozw() & strText2 & StringTable.ozn() & strText3 & StringTable.ozo() & strText4 & StringTable.ozp() & strText5 & StringTable.ozq() & strText6 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.ozx() & WmiObjectTypes.strFrPopularObjTypeProcess & StringTable.lny() & strText1 & StringTable.ozy() & strText2 & StringTable.ozr() & strText3 & StringTable.ozs() & strText4 & StringTable.ozt() & strText5 & StringTable.ozu() & strText6 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' The Dutch branch uses ozm after strText1, while the English branch uses ozj, which also
        ''' appears in the English branch of the could-not-be-made template below. The rest is the
        ''' standard on, from, to and in-domain chain.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceofonhasbeenchangedfromtoindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String, ByVal strText6 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.kin() & strText1 & StringTable.ozm() & strText2 & StringTable.ozn() & strText3 & StringTable.ozo() & strText4 & StringTable.ozp() & strText5 & StringTable.ozq() & strText6 & StringTable.kfy()
                Else
                    'English
                    Return StringTable.kin() & strText1 & StringTable.ozj() & strText2 & StringTable.ozr() & strText3 & StringTable.ozs() & strText4 & StringTable.ozt() & strText5 & StringTable.ozu() & strText6 & StringTable.kfy()
                End If
            End Get
        End Property
        ''' <summary>
        ''' Both branches end with ozh rather than kfy. The Dutch branch uses ozd, oze, ozf and ozg
        ''' between the values, and the English branch uses ozi, ozj, ozk and ozl. lny joins
        ''' strText4 to strText5 in both languages.
        ''' </summary>
        Public ReadOnly Property strFrInterfacecouldnotbemadeofbecausedoesnotexistinsubtree(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String, ByVal strText6 As String) As String
            Get
                If Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.kin() & strText1 & StringTable.ozd() & strText2 & StringTable.oze() & strText3 & StringTable.ozf() & strText4 & StringTable.lny() & strText5 & StringTable.ozg() & strText6 & StringTable.ozh()
                Else
                    'English
                    Return StringTable.kin() & strText1 & StringTable.ozi() & strText2 & StringTable.ozj() & strText3 & StringTable.ozk() & strText4 & StringTable.lny() & strText5 & StringTable.ozl() & strText6 & StringTable.ozh()
                End If
            End Get
        End Property

    End Module
End Namespace

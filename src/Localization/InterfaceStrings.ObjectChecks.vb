' Builds message strings, one read-only property per message, by joining fixed fragments from
' StringTable with type names from ObjectTypeStrings, PopularObjectTypes and LocalizedStrings and
' with any text the caller passes in. Every getter tests Helpers.AppHelper.IsDutchInterface and
' picks one of two fragment sequences, so each message has two parallel builds that must be edited
' together. Nothing is cached: each read re-evaluates the flag, the fragments and any shared
' values, so a change to the flag shows on the next read. Parameterized properties are called like
' functions, and their arguments are inserted verbatim in parameter order with no validation or
' trimming.
Namespace Localization
Partial Friend Module InterfaceStrings


    ''' <summary>
    ''' Reads Helpers.AppHelper.AppUser.User and AppComputer.Computer on every Get, so the message
    ''' always names the user and computer current at the time of the call, not when the module was
    ''' first used.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTherearenoprintersinstalledforuserFSAppAppUserUseronFSAppAppComputerComputer() As String
        Get
            ' Both branches insert the same values in the same order (print-queue type name, user
            ' type name, user, computer). Only the fragments between them differ (pre/pyf/pyg
            ' against pyh/pyi/ozr), and both end with ozh.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pre() + ObjectTypeStrings.strFrPopularObjTypePrintQueues + StringTable.pyf() + PopularObjectTypes.strFrPopularObjTypeUser + StringTable.lny() + Helpers.AppHelper.AppUser.User + StringTable.pyg() + Helpers.AppHelper.AppComputer.Computer + StringTable.ozh()
            Else
                Return StringTable.pyh() + ObjectTypeStrings.strFrPopularObjTypePrintQueues + StringTable.pyi() + PopularObjectTypes.strFrPopularObjTypeUser + StringTable.lny() + Helpers.AppHelper.AppUser.User + StringTable.ozr() + Helpers.AppHelper.AppComputer.Computer + StringTable.ozh()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Has no inserted values, so the result depends only on the flag and on the two StringTable
    ''' fragments.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAccessisdeniedRestartthistoolviaRunAswithremoteadministratorrights() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pyd()
            Else
                Return StringTable.pye()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Like the property above, this returns one whole fragment per branch with nothing spliced in.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOurwebsiteiscurrentlyofflineSorryfortheinconvenience() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pyb()
            Else
                Return StringTable.pyc()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceAmanagermustbefromthesameDomain() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pxz()
            Else
                Return StringTable.pya()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The branches are not symmetric. The IsDutchInterface branch puts
    ''' PopularObjectTypes.strFrPopularObjTypeFolder between pxw and pxx, while the other branch
    ''' returns pxy alone. A change to the folder type name therefore reaches only the first branch.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCouldnotobtaindirectoryinformationtoreadandcopyntuserdats() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pxw() + PopularObjectTypes.strFrPopularObjTypeFolder + StringTable.pxx()
            Else
                Return StringTable.pxy()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches wrap the singular print-queue type name. The second branch closes with kji,
    ''' the same fragment that ends several other messages in this module.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYoucannotaddanemptyprinter() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pxt() + PopularObjectTypes.strFrPopularObjTypePrintQueue + StringTable.pxu()
            Else
                ' kji also closes the results at 72, 74, 92, 101, 195, 198 and 452, so changing
                ' that fragment changes all of those messages at once.
                Return StringTable.pxv() + PopularObjectTypes.strFrPopularObjTypePrintQueue + StringTable.kji()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceThesyntaxyouspecifieddoesnotmeetthecriterianeededUsethefollowingsyntaxServerNameDNSPrinterName() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pxr()
            Else
                Return StringTable.pxs()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds the result as opener + user type name + middle fragment + object type name + kji, in
    ''' both branches. Only the opener and middle fragment (psc/pxo against pxp/pxq) differ between
    ''' the two.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAuserfromanotherdomaincannotbemademanagerofthisobject() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.psc() + PopularObjectTypes.strFrPopularObjTypeUser + StringTable.pxo() + ObjectTypeStrings.strFrPopularObjTypeObject + StringTable.kji()
            Else
                Return StringTable.pxp() + PopularObjectTypes.strFrPopularObjTypeUser + StringTable.pxq() + ObjectTypeStrings.strFrPopularObjTypeObject + StringTable.kji()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The branches use different member names. The first inserts
    ''' ObjectTypeStrings.strFrPopularObjTypeMember (singular), the second
    ''' strFrPopularObjTypeMembers (plural). Both use the plural objects and groups names and end
    ''' with kia.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSAMLocalObjectscannotbeaddedasmemberstoActiveDirectoryGroups() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pxi() + ObjectTypeStrings.strFrPopularObjTypeObjects + StringTable.pxj() + ObjectTypeStrings.strFrPopularObjTypeMember + StringTable.pxk() + ObjectTypeStrings.strFrPopularObjTypeGroups + StringTable.kia()
            Else
                Return StringTable.pxl() + ObjectTypeStrings.strFrPopularObjTypeObjects + StringTable.pxm() + ObjectTypeStrings.strFrPopularObjTypeMembers + StringTable.pxn() + ObjectTypeStrings.strFrPopularObjTypeGroups + StringTable.kia()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The password name comes from LocalizedStrings. The first branch closes with ptw, which also
    ''' ends the per-row password message at 450, and the second closes with kji.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYoumustenterapassword() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pxg() + LocalizedStrings.strFrPassword + StringTable.ptw()
            Else
                Return StringTable.pxh() + LocalizedStrings.strFrPassword + StringTable.kji()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Inserts the plural passwords type name once between a pair of fragments. The second branch
    ''' reuses kji as its closer instead of a fragment of its own.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouveenterednonidenticalpasswords() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pxd() + ObjectTypeStrings.strFrPopularObjTypePasswords + StringTable.pxe()
            Else
                Return StringTable.pxf() + ObjectTypeStrings.strFrPopularObjTypePasswords + StringTable.kji()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceTheEmailAddressyouaretryingtoaddalreadyexistsasaproxyaddress() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pxb()
            Else
                Return StringTable.pxc()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The openers pgt and pgv also start the not-found messages at 345, 359 and 363, so editing
    ''' them changes all four messages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheObjectdoesnolongerexist() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgt() + ObjectTypeStrings.strFrPopularObjTypeObject + StringTable.pwz()
            Else
                Return StringTable.pgv() + ObjectTypeStrings.strFrPopularObjTypeObject + StringTable.pxa()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Interleaves the group type name three times, the strFrAdMembers name three times and
    ''' strFrPrimaryGroup once. Read in order: group, members, group, primary group, members, group,
    ''' members, each separated by its own fragment and closed by kia.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThisisabuiltingroupOnlythosemembers() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pwt() + PopularObjectTypes.strFrPopularObjTypeGroup + StringTable.pwk() + LocalizedStrings.strFrAdMembers + StringTable.pwl() + PopularObjectTypes.strFrPopularObjTypeGroup + StringTable.pwm() + LocalizedStrings.strFrPrimaryGroup + StringTable.pwu() + LocalizedStrings.strFrAdMembers + StringTable.nzl() + PopularObjectTypes.strFrPopularObjTypeGroup + StringTable.pwv() + LocalizedStrings.strFrAdMembers + StringTable.kia()
            Else
                Return StringTable.pww() + PopularObjectTypes.strFrPopularObjTypeGroup + StringTable.pwp() + LocalizedStrings.strFrAdMembers + StringTable.pwq() + PopularObjectTypes.strFrPopularObjTypeGroup + StringTable.pwr() + LocalizedStrings.strFrPrimaryGroup + StringTable.pwx() + LocalizedStrings.strFrAdMembers + StringTable.nzn() + PopularObjectTypes.strFrPopularObjTypeGroup + StringTable.pwy() + LocalizedStrings.strFrAdMembers + StringTable.kia()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Starts with kin + strText, then reuses the same middle fragments as the property above
    ''' (pwk/pwl/pwm or pwp/pwq/pwr). It stops after the primary-group name with pwn or pws. The two
    ''' messages keep matching wording only while those shared fragments are left unchanged.
    ''' </summary>
    Public ReadOnly Property _
 strFrInterfaceThisisabuiltingroupOnlythoseLinemembers(ByVal strText As String) _
 As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() + strText + StringTable.pwj() + PopularObjectTypes.strFrPopularObjTypeGroup + StringTable.pwk() + LocalizedStrings.strFrAdMembers + StringTable.pwl() + PopularObjectTypes.strFrPopularObjTypeGroup + StringTable.pwm() + LocalizedStrings.strFrPrimaryGroup + StringTable.pwn()
            Else
                Return StringTable.kin() + strText + StringTable.pwo() + PopularObjectTypes.strFrPopularObjTypeGroup + StringTable.pwp() + LocalizedStrings.strFrAdMembers + StringTable.pwq() + PopularObjectTypes.strFrPopularObjTypeGroup + StringTable.pwr() + LocalizedStrings.strFrPrimaryGroup + StringTable.pws()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Inserts the password name twice between fragments. The leading empty string does not change
    ''' the result, and no length value is computed or inserted here.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePassworddoesnotmeetminimumpasswordlengthof8characters() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" + LocalizedStrings.strFrPassword + StringTable.pwf() + LocalizedStrings.strFrPassword + StringTable.pwg()
            Else
                Return "" + LocalizedStrings.strFrPassword + StringTable.pwh() + LocalizedStrings.strFrPassword + StringTable.pwi()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns a fixed fragment per branch; nothing about a name length is computed here.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNamedoesnotmeetminimumlengthof1character() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pwd()
            Else
                Return StringTable.pwe()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Worked example: for arguments A, B, C, D the first branch yields A + lny + B + phd + C + phe
    ''' + D + ozh, and the second the same with phf and phg in place of phd and phe.
    ''' </summary>
    Public ReadOnly Property _
 strFrInterfacestralreadyexistsas(ByVal strText1 As String, _
                                  ByVal strText2 As String, _
                                  ByVal strText3 As String, _
                                  ByVal strText4 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return strText1 + StringTable.lny() + strText2 + StringTable.phd() + strText3 + StringTable.phe() + strText4 + _
                       StringTable.ozh()
            Else
                Return strText1 + StringTable.lny() + strText2 + StringTable.phf() + strText3 + StringTable.phg() + strText4 + _
                       StringTable.ozh()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Wraps the caller's text with kin on the left and a branch-specific closer (pwb or pwc). kin
    ''' also opens the messages at 132, 290, 404 and 431.
    ''' </summary>
    Public ReadOnly Property _
        strFrInterfaceNotMoveOntoItself(ByVal strText1 As String) As _
        String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() + strText1 + StringTable.pwb()
            Else
                Return StringTable.kin() + strText1 + StringTable.pwc()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shares its opening with the other per-row messages: pgz or phb, then strText1, llt,
    ''' strText2. Callers of these properties put the same kinds of values in the first two argument
    ''' positions.
    ''' </summary>
    Public ReadOnly Property _
strFrInterfaceOnrowdoesnotexistasainpath(ByVal strText1 As String, _
              ByVal strText2 As String, _
              ByVal strText3 As String, _
              ByVal strText4 As String) _
As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgz() + strText1 + StringTable.llt() + strText2 + StringTable.pvz() + strText3 + _
                       StringTable.phe() + strText4 + StringTable.kji()
            Else
                Return StringTable.phb() + strText1 + StringTable.llt() + strText2 + StringTable.pwa() + strText3 + _
                       StringTable.phg() + strText4 + StringTable.kji()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Differs from the next property only after strText3. This one inserts ppl or ppn before
    ''' strText4. The next inserts pvx or pvy, the user type name, then phe or phg.
    ''' </summary>
    Public ReadOnly Property _
strFrInterfaceOnrowalreadyexistsindomain(ByVal strText1 As String, _
              ByVal strText2 As String, _
              ByVal strText3 As String, _
              ByVal strText4 As String) _
As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgz() + strText1 + StringTable.llt() + strText2 + StringTable.lny() + strText3 + _
                       StringTable.ppl() + strText4 + StringTable.ozh()
            Else
                Return StringTable.phb() + strText1 + StringTable.llt() + strText2 + StringTable.lny() + strText3 + _
                       StringTable.ppn() + strText4 + StringTable.ozh()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The user type name sits between strText3 and strText4. The phe/phg joiners here are the same
    ''' ones used before the last argument in strFrInterfacestralreadyexistsas.
    ''' </summary>
    Public ReadOnly Property _
strFrInterfaceOnrowdoesnotexistasauserinpath(ByVal strText1 As String, _
              ByVal strText2 As String, _
              ByVal strText3 As String, _
              ByVal strText4 As String) _
As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgz() + strText1 + StringTable.llt() + strText2 + StringTable.lny() + strText3 + _
                       StringTable.pvx() + PopularObjectTypes.strFrPopularObjTypeUser + StringTable.phe() + strText4 + StringTable.ozh()
            Else
                Return StringTable.phb() + strText1 + StringTable.llt() + strText2 + StringTable.lny() + strText3 + _
                       StringTable.pvy() + PopularObjectTypes.strFrPopularObjTypeUser + StringTable.phg() + strText4 + StringTable.ozh()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The parameter list is only line-wrapped. The concatenation follows the same per-row pattern
    ''' as the neighbouring properties, with pvv or pvw placed directly before strText4.
    ''' </summary>
    Public ReadOnly Property _
 strFrInterfaceOnrowexistsmorethanonceasauserinpath(ByVal strText1 As _
                                                             String, ByVal _
                                                                   strText2 _
                                                                      As _
                                                                      String, _
                                                     ByVal strText3 As _
                                                                          String, _
                                                     ByVal strText4 As _
                                                                          String _
                                                    ) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgz() + strText1 + StringTable.llt() + strText2 + StringTable.lny() + strText3 + _
                       StringTable.pvv() + strText4 + StringTable.ozh()
            Else
                Return StringTable.phb() + strText1 + StringTable.llt() + strText2 + StringTable.lny() + strText3 + _
                       StringTable.pvw() + strText4 + StringTable.ozh()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Inserts the profile group type name and lny before strText4. The closers differ: pht in the
    ''' first branch and ozh in the second.
    ''' </summary>
    Public ReadOnly Property _
strFrInterfaceOnrowcannotbeadjustedduetoaccessrestrictionswhichhavebeensetbyprofile(ByVal strText1 As String, _
              ByVal strText2 As String, _
              ByVal strText3 As String, _
              ByVal strText4 As String) _
As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgz() + strText1 + StringTable.llt() + strText2 + StringTable.lny() + strText3 + _
                       StringTable.pvt() + ObjectTypeStrings.strFrPopularObjTypeProfileGroup + StringTable.lny() + strText4 + StringTable.pht()
            Else
                Return StringTable.phb() + strText1 + StringTable.llt() + strText2 + StringTable.lny() + strText3 + _
                       StringTable.pvu() + ObjectTypeStrings.strFrPopularObjTypeProfileGroup + StringTable.lny() + strText4 + StringTable.ozh()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds exactly the same concatenation as strFrInterfacestralreadyexistsas, with the same
    ''' fragments in the same order, so both return equal strings for equal arguments. Editing one
    ''' does not change the other.
    ''' </summary>
    Public ReadOnly Property _
strFrInterfacesamaccountnamealreadyexistsinpath(ByVal strText1 As String, _
             ByVal strText2 As String, _
             ByVal strText3 As String, _
             ByVal strText4 As String) _
As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return strText1 + StringTable.lny() + strText2 + StringTable.phd() + strText3 + StringTable.phe() + strText4 + _
                       StringTable.ozh()
            Else
                Return strText1 + StringTable.lny() + strText2 + StringTable.phf() + strText3 + StringTable.phg() + strText4 + _
                       StringTable.ozh()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Puts the event log type name between a branch-specific fragment (pvq or pvs) and pvr. pvr
    ''' closes both branches.
    ''' </summary>
    Public ReadOnly Property _
 strFrInterfacedoesnotcontainaneventlogfile(ByVal strText1 As String) As _
                                                                          String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() + strText1 + StringTable.pvq() + ObjectTypeStrings.strFrPopularObjTypeEventLog + StringTable.pvr()
            Else
                Return StringTable.kin() + strText1 + StringTable.pvs() + ObjectTypeStrings.strFrPopularObjTypeEventLog + StringTable.pvr()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike most properties, kin comes after strText1 here rather than before it. pcz and pdb,
    ''' which come before the text, are also used at 317/330 and 320/334.
    ''' </summary>
    Public ReadOnly Property _
 strFrInterfaceUnabletoconnecttoEventVieweron(ByVal strText1 As String) _
 As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pvo() + ObjectTypeStrings.strFrPopularObjTypeEventviewer + StringTable.pcz() + strText1 + StringTable.kin()
            Else
                Return StringTable.pvp() + ObjectTypeStrings.strFrPopularObjTypeEventviewer + StringTable.pdb() + strText1 + StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' pca is shared by both branches and sits between the event viewer and file type names. Only
    ''' the opening fragment and the joiner before strText1 differ.
    ''' </summary>
    Public ReadOnly Property _
strFrInterfaceUnabletocreateEventVieweron(ByVal strText1 As String) _
As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pvl() + ObjectTypeStrings.strFrPopularObjTypeEventviewer + StringTable.pca() + ObjectTypeStrings.strFrPopularObjTypeFile + StringTable.pvm() + strText1 + _
                       StringTable.kin()
            Else
                Return StringTable.pvn() + ObjectTypeStrings.strFrPopularObjTypeEventviewer + StringTable.pca() + ObjectTypeStrings.strFrPopularObjTypeFile + StringTable.pdb() + strText1 + _
                       StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The file type name appears three times, once before strText1 and twice after it. The events
    ''' type name comes first and the event viewer type name comes last, and both branches close
    ''' with kfy.
    ''' </summary>
    Public ReadOnly Property _
strFrInterfaceEventsarewrittentotheLogFileon(ByVal strText1 As String) _
As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" + ObjectTypeStrings.strFrPopularObjTypeEvents + StringTable.pvd() + ObjectTypeStrings.strFrPopularObjTypeFile + StringTable.pcz() + strText1 + _
                       StringTable.pve() + ObjectTypeStrings.strFrPopularObjTypeFile + StringTable.pvf() + ObjectTypeStrings.strFrPopularObjTypeFile + StringTable.pvg() + _
                       ObjectTypeStrings.strFrPopularObjTypeEventviewer + StringTable.kfy()
            Else
                Return "" + ObjectTypeStrings.strFrPopularObjTypeEvents + StringTable.pvh() + ObjectTypeStrings.strFrPopularObjTypeFile + StringTable.pdb() + strText1 + _
                       StringTable.pvi() + ObjectTypeStrings.strFrPopularObjTypeFile + StringTable.pvj() + ObjectTypeStrings.strFrPopularObjTypeFile + StringTable.pvk() + _
                       ObjectTypeStrings.strFrPopularObjTypeEventviewer + StringTable.kfy()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds pgt or pgv + object type name + puq or pux + deleted-object type name + pur or pvc +
    ''' strText1 + ozh. The next property starts from this same sequence.
    ''' </summary>
    Public ReadOnly Property _
 strFrInterfaceTheobjectwasnotfoundasanActiveorDeletedobjectinanyoftheknowndomains(ByVal strText1 _
      As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgt() + ObjectTypeStrings.strFrPopularObjTypeObject + StringTable.puq() + PopularObjectTypes.strFrPopularObjTypeDelObject + StringTable.pur() + _
                       strText1 + StringTable.ozh()
            Else
                Return StringTable.pgv() + ObjectTypeStrings.strFrPopularObjTypeObject + StringTable.pux() + PopularObjectTypes.strFrPopularObjTypeDelObject + StringTable.pvc() + _
                       strText1 + StringTable.ozh()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The first branch matches the first branch above up to strText1 and then appends more pieces.
    ''' The second branch already departs from the one above at puy, and it ends after the
    ''' deleted-object name with kia, without the object/puv pieces of the first branch.
    ''' ObjectStateFlags.hgq is inserted as it stands.
    ''' </summary>
    Public ReadOnly Property _
 strFrInterfaceTheobjectwasnotfoundasanActiveObjectinanyoftheknowndomains(ByVal strText1 _
      As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgt() + ObjectTypeStrings.strFrPopularObjTypeObject + StringTable.puq() + PopularObjectTypes.strFrPopularObjTypeDelObject + StringTable.pur() + _
                       strText1 + StringTable.pus() + ObjectStateFlags.hgq + StringTable.put() + ObjectTypeStrings.strFrPopularObjTypeDelObjects + StringTable.puu() + _
                       ObjectTypeStrings.strFrPopularObjTypeObject + StringTable.puv() + PopularObjectTypes.strFrPopularObjTypeDelObject + StringTable.puw()
            Else
                Return StringTable.pgv() + ObjectTypeStrings.strFrPopularObjTypeObject + StringTable.pux() + PopularObjectTypes.strFrPopularObjTypeDelObject + StringTable.puy() + _
                       strText1 + StringTable.puz() + ObjectStateFlags.hgq + StringTable.pva() + ObjectTypeStrings.strFrPopularObjTypeDelObjects + StringTable.pvb() + _
                       PopularObjectTypes.strFrPopularObjTypeDelObject + StringTable.kia()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Places strText1 between a pair of fixed fragments (pum/pun or puo/pup), with no type names
    ''' inserted.
    ''' </summary>
    Public ReadOnly Property _
 strFrInterfaceWriteAccesstotheregistryofisdenied(ByVal strText1 As _
                                                           String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pum() + strText1 + StringTable.pun()
            Else
                Return StringTable.puo() + strText1 + StringTable.pup()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds computer type name + lny + strText1 + ptt or ptu.
    ''' strFrInterfacePrintercouldnotbecontacted uses the same tail, so the two differ only in the
    ''' leading type name.
    ''' </summary>
    Public ReadOnly Property _
     strFrInterfaceComputercouldnotbecontacted(ByVal strText1 As String) As _
        String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" + PopularObjectTypes.strFrPopularObjTypeComputer + StringTable.lny() + strText1 + StringTable.ptt()
            Else
                Return "" + PopularObjectTypes.strFrPopularObjTypeComputer + StringTable.lny() + strText1 + StringTable.ptu()
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is the last piece, with no closing fragment, so whatever ends the caller's text
    ''' ends the message.
    ''' </summary>
    Public ReadOnly Property _
        strFrInterfaceERRORloadingOpenRegHive(ByVal strText1 As String) As _
        String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.puk() + strText1
            Else
                Return StringTable.pul() + strText1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Has the same shape as the not-move-onto-itself message: kin + strText1, then a fragment, the
    ''' deleted-object type name and a closer, with each fragment pair differing by branch.
    ''' </summary>
    Public ReadOnly Property _
        strFrInterfacedoesnotexistinyourActiveControlCharsCrLfDirecoryasanactiveobjectoradeletedobjectItcanberemovedsafely(ByVal _
                                                                                                                              strText1 _
                                                                                                                                  As _
                                                                                                                                  String _
            ) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() + strText1 + StringTable.pug() + PopularObjectTypes.strFrPopularObjTypeDelObject + StringTable.puh()
            Else
                Return StringTable.kin() + strText1 + StringTable.pui() + PopularObjectTypes.strFrPopularObjTypeDelObject + StringTable.puj()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Surrounds strText1 with one pair of fixed fragments per branch; no type names are added.
    ''' </summary>
    Public ReadOnly Property _
        strFrInterfaceTheregistryhiveofcouldnotbeloaded(ByVal strText1 As _
                                                             String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.puc() + strText1 + StringTable.pud()
            Else
                Return StringTable.pue() + strText1 + StringTable.puf()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Inserts the object type name after the caller's text, using kin as the opener in both
    ''' branches, as at 176.
    ''' </summary>
    Public ReadOnly Property _
        strFrInterfacecouldnotbeaddedAnobjectcannotbeaddedtoitself(ByVal _
                                                                    strText1 _
                                                                        As _
                                                                        String _
            ) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() + strText1 + StringTable.pty() + ObjectTypeStrings.strFrPopularObjTypeObject + StringTable.ptz()
            Else
                Return StringTable.kin() + strText1 + StringTable.pua() + ObjectTypeStrings.strFrPopularObjTypeObject + StringTable.pub()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reuses the per-row opener (pgz or phb + strText1) and the closers of
    ''' strFrInterfaceYoumustenterapassword (ptw or kji). Only the joiner before the password name
    ''' (ptv or ptx) is its own.
    ''' </summary>
    Public ReadOnly Property _
strFrInterfaceOnrowyoumustenteraPassword(ByVal strText1 As String) As _
        String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgz() + strText1 + StringTable.ptv() + LocalizedStrings.strFrPassword + StringTable.ptw()
            Else
                Return StringTable.phb() + strText1 + StringTable.ptx() + LocalizedStrings.strFrPassword + StringTable.kji()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Identical to strFrInterfaceComputercouldnotbecontacted except that the print-queue type name
    ''' replaces the computer type name, so the ptt/ptu tail is shared by both.
    ''' </summary>
    Public ReadOnly Property _
    strFrInterfacePrintercouldnotbecontacted(ByVal strText1 As String) As _
       String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" + PopularObjectTypes.strFrPopularObjTypePrintQueue + StringTable.lny() + strText1 + StringTable.ptt()
            Else
                Return "" + PopularObjectTypes.strFrPopularObjTypePrintQueue + StringTable.lny() + strText1 + StringTable.ptu()
            End If
        End Get
    End Property
End Module
End Namespace

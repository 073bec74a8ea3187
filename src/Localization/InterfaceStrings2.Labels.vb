' Supplies interface label text in two variants chosen by Helpers.AppHelper.IsDutchInterface,
' which is read on every Get: when it is True the property returns early, and otherwise it falls
' through to the second Return. Texts are joined with & from S2(n) results, other strFr properties
' such as strFrPopularObjTypeMembers and, for four properties, a caller-supplied string. Nothing
' is cached, so a label follows the flag at the moment it is read, and a caller that stored an
' earlier result keeps the old variant. Many S2 indices are reused across properties, so changing
' what one index yields changes several labels at once.
Namespace Localization
Partial Module InterfaceStrings2

    ''' <summary>
    ''' Wraps the caller value. With the flag True and strText1 "PC01" the result is S2(479) &amp;
    ''' "PC01" &amp; S2(7254); otherwise it is S2(7255) &amp; "PC01" &amp; S2(7254), so only the
    ''' opening part differs. A Nothing argument is joined by &amp; as an empty string, leaving just
    ''' the two S2 parts.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceControlDesktopOf(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(479) & strText1 & S2(7254)
            Return S2(7255) & strText1 & S2(7254)
        End Get
    End Property
    ''' <summary>
    ''' Inserts strFrPopularObjTypeMembers between an opening S2 part and the caller text. Both
    ''' branches end with S2(7254), the same closing as strFrInterfaceSpaceControlDesktopOf. The
    ''' openings 7256/7257 are reused by the other Draw properties below.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceDrawMembers(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7256) & strFrPopularObjTypeMembers & S2(3421) & strText1 & S2(7254)
            Return S2(7257) & strFrPopularObjTypeMembers & S2(3424) & strText1 & S2(7254)
        End Get
    End Property
    ''' <summary>
    ''' Same first four parts as strFrInterfaceSpaceDrawMembers, but it appends S2(7258) or S2(7259)
    ''' instead of S2(7254), followed by strFrPopularObjTypeMembers again, so the members word
    ''' appears twice in the result.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceDrawMembersIncFDomains(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7256) & strFrPopularObjTypeMembers & S2(3421) & strText1 & S2(7258) & strFrPopularObjTypeMembers
            Return S2(7257) & strFrPopularObjTypeMembers & S2(3424) & strText1 & S2(7259) & strFrPopularObjTypeMembers
        End Get
    End Property
    ''' <summary>
    ''' Fixed text with nothing inserted: S2(7260) when the flag is True and S2(7261) otherwise. The
    ''' next three machine-action labels follow the same pattern with the consecutive pairs
    ''' 7262–7267.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRightclickObjectorLineforoptions() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7260)
            Return S2(7261)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceRestartthefollowingMachines() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7262)
            Return S2(7263)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceForceLogoffsonthefollowingMachines() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7264)
            Return S2(7265)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpacePingthefollowingMachines() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7266)
            Return S2(7267)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceEnterWMICreds() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7268)
            Return S2(7269)
        End Get
    End Property
    ''' <summary>
    ''' Joins strFrPopularObjTypeFile and strFrPopularObjTypeComputer with connectors that depend on
    ''' the flag. Both branches close with S2(2242), which several membership labels below also use,
    ''' so changing that index affects all of them.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceCopyFileToRemoteComputer() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7270) & strFrPopularObjTypeFile & S2(7271) & strFrPopularObjTypeComputer & S2(2242)
            Return S2(7272) & strFrPopularObjTypeFile & S2(7273) & strFrPopularObjTypeComputer & S2(2242)
        End Get
    End Property
    ''' <summary>
    ''' Uses the same opening pair 7274/7275 as strFrInterfaceSpaceCopyorMoveMembers. The two labels
    ''' differ only in appending strFrPopularObjTypeMemberships or strFrPopularObjTypeMembers, and
    ''' nothing follows the inserted word.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceCopyorMoveMemberships() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7274) & strFrPopularObjTypeMemberships
            Return S2(7275) & strFrPopularObjTypeMemberships
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceCopyorMoveMembers() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7274) & strFrPopularObjTypeMembers
            Return S2(7275) & strFrPopularObjTypeMembers
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpacePropertiesofMembershipLine() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(1268) & strFrPopularObjTypeMembership & S2(7276)
            Return S2(1269) & strFrPopularObjTypeMembership & S2(7277)
        End Get
    End Property
    ''' <summary>
    ''' The opening 7278/7279 is shared with strFrInterfaceSpaceMakeMemberOfthesameGroupsas. Both
    ''' branches close with S2(2242), and the inserted word comes from strFrAdMemberOf rather than a
    ''' PopularObjType property.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceMakeMemberOf() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7278) & strFrAdMemberOf & S2(2242)
            Return S2(7279) & strFrAdMemberOf & S2(2242)
        End Get
    End Property
    ''' <summary>
    ''' Unlike strFrInterfaceSpaceRemoveMember, the closing here depends on the flag: S2(7281) when
    ''' it is True, and the shared S2(2242) otherwise.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceAddMember() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7280) & strFrPopularObjTypeMember & S2(7281)
            Return S2(7282) & strFrPopularObjTypeMember & S2(2242)
        End Get
    End Property
    ''' <summary>
    ''' Same shape as strFrInterfaceSpaceRemoveMember: an opening that depends on the flag, one
    ''' inserted word and a shared S2(2242) closing. Here the word is strFrPopularObjTypeLocalGroup.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceRemovefromLocalGroup() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7283) & strFrPopularObjTypeLocalGroup & S2(2242)
            Return S2(7284) & strFrPopularObjTypeLocalGroup & S2(2242)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceRemoveMember() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7285) & strFrPopularObjTypeMember & S2(2242)
            Return S2(7286) & strFrPopularObjTypeMember & S2(2242)
        End Get
    End Property
    ''' <summary>
    ''' Extends strFrInterfaceSpaceMakeMemberOf. After the same opening and strFrAdMemberOf, it
    ''' inserts strFrPopularObjTypeGroups between S2(7287) and S2(7288) on the True branch, or
    ''' between S2(7289) and S2(7290) otherwise, instead of closing with S2(2242).
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceMakeMemberOfthesameGroupsas() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7278) & strFrAdMemberOf & S2(7287) & strFrPopularObjTypeGroups & S2(7288)
            Return S2(7279) & strFrAdMemberOf & S2(7289) & strFrPopularObjTypeGroups & S2(7290)
        End Get
    End Property
    ''' <summary>
    ''' A five-part text. S2(918) and the final S2(2242) are the same in both branches. S2(7287)
    ''' matches the True branch of the previous label, while the fallback uses S2(7293) where that
    ''' label uses 7289.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceMakeotherobjectMemberOfsamegroups() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7291) & strFrPopularObjTypeObject & S2(918) & strFrAdMemberOf & S2(7287) & strFrPopularObjTypeGroups & S2(2242)
            Return S2(7292) & strFrPopularObjTypeObject & S2(918) & strFrAdMemberOf & S2(7293) & strFrPopularObjTypeGroups & S2(2242)
        End Get
    End Property
    ''' <summary>
    ''' The True branch opens with S2(7294), as strFrInterfaceSpaceAddtothesegroupstheMembersof
    ''' does. The fallback opens with S2(7296) here but S2(7301) there, so editing one label's
    ''' fallback leaves the other unchanged. The middle parts 4584/4588 and the closings 7295/7297
    ''' are the same in both properties.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceAddtothisgrouptheMembersof() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7294) & strFrPopularObjTypeGroup & S2(4584) & strFrAdMembers & S2(7295)
            Return S2(7296) & strFrPopularObjTypeGroup & S2(4588) & strFrAdMembers & S2(7297)
        End Get
    End Property
    ''' <summary>
    ''' Compare strFrInterfaceSpaceAddtheMembersofthesegroupsto. It shares the openings 7298/7300
    ''' and the connector S2(7299), but it joins the fallback with S2(7302) rather than S2(7303),
    ''' and it closes the True branch with S2(7311) rather than S2(4586).
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceAddtheMembersofthisgroupto() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7298) & strFrAdMembers & S2(7299) & strFrPopularObjTypeGroup & S2(4586)
            Return S2(7300) & strFrAdMembers & S2(7303) & strFrPopularObjTypeGroup & S2(4585)
        End Get
    End Property
    ''' <summary>
    ''' Same openings as the Draw labels. The True branch closes with S2(7306), and the fallback
    ''' closes with S2(7297), the closing also used by the Add membership labels.
    ''' strFrInterfaceSpaceDrawTheEffectiveMembers differs only by inserting
    ''' strFrPopularObjTypeMembers.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceDrawTheEffectiveMembershipsOf() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7256) & strFrPopularObjTypeMemberships & S2(7306)
            Return S2(7257) & strFrPopularObjTypeMemberships & S2(7297)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceDrawTheEffectiveMembers() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7256) & strFrPopularObjTypeMembers & S2(7306)
            Return S2(7257) & strFrPopularObjTypeMembers & S2(7297)
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other parameterized labels, the closing also depends on the flag. With strText
    ''' "X" and the flag False, the result is S2(7308) &amp; "X" &amp; S2(7305); with the flag True
    ''' it is S2(7307) &amp; "X" &amp; S2(7304).
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceFindinACLsonFileServer(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7307) & strText & S2(7304)
            Return S2(7308) & strText & S2(7305)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceFindObject() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7309)
            Return S2(7310)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceMessaging() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(6954)
            Return S2(6955)
        End Get
    End Property
    ''' <summary>
    ''' The plural counterpart of strFrInterfaceSpaceAddtothisgrouptheMembersof. The True branch is
    ''' identical apart from strFrPopularObjTypeGroups, while the fallback opens with S2(7301)
    ''' rather than S2(7296).
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceAddtothesegroupstheMembersof() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7294) & strFrPopularObjTypeGroups & S2(4584) & strFrAdMembers & S2(7295)
            Return S2(7301) & strFrPopularObjTypeGroups & S2(4588) & strFrAdMembers & S2(7297)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceAddtheMembersofthesegroupsto() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7298) & strFrAdMembers & S2(7299) & strFrPopularObjTypeGroups & S2(7311)
            Return S2(7300) & strFrAdMembers & S2(7302) & strFrPopularObjTypeGroups & S2(4585)
        End Get
    End Property
    ''' <summary>
    ''' Both branches build S2(918) &amp; strFrAdMembers &amp; S2(1128), so the flag has no effect
    ''' here. Any difference between languages can only come from strFrAdMembers or from the S2
    ''' values themselves.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpacemembers() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(918) & strFrAdMembers & S2(1128)
            Return S2(918) & strFrAdMembers & S2(1128)
        End Get
    End Property
    ''' <summary>
    ''' Uses a block If instead of the one-line If … Then _ Return form, but behaves the same: it
    ''' returns early on True and falls through to the second Return otherwise.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePropertiesDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return S2(4387)
            End If
            Return S2(4388)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceCategoryDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return S2(4647)
            End If
            Return S2(4648)
        End Get
    End Property
    ''' <summary>
    ''' Both branches are identical: S2(235), then strFrEvent, then S2(2569). The S2(235)…S2(2569)
    ''' wrapper recurs in several DP labels that insert one word.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEventDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(235) & strFrEvent & S2(2569)
            Return S2(235) & strFrEvent & S2(2569)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceDateDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return S2(4777)
            End If
            Return S2(4778)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceTimeDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return S2(4779)
            End If
            Return S2(4780)
        End Get
    End Property
    Public ReadOnly Property strFrInterfacePickoneormoreitemstoRollBackDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(6986)
            Return S2(6987)
        End Get
    End Property
    ''' <summary>
    ''' Opens with S2(4707) and closes with S2(2569) in both branches. Only the connector between
    ''' the file and computer words changes: S2(7312) or S2(7313).
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLogfileonComputerDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(4707) & strFrPopularObjTypeFile & S2(7312) & strFrPopularObjTypeComputer & S2(2569)
            Return S2(4707) & strFrPopularObjTypeFile & S2(7313) & strFrPopularObjTypeComputer & S2(2569)
        End Get
    End Property
    ''' <summary>
    ''' Both service-dependency labels open with S2(6989) and strFrPopularObjTypeServices, and they
    ''' differ only in the closing: 4698/4699 here and 4696/4697 in
    ''' strFrInterfaceServicesthatdependonmeDP. Swapping the pairs would swap the two labels' texts.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceServicesIdependonDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(6989) & strFrPopularObjTypeServices & S2(4698)
            Return S2(6989) & strFrPopularObjTypeServices & S2(4699)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceServicesthatdependonmeDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(6989) & strFrPopularObjTypeServices & S2(4696)
            Return S2(6989) & strFrPopularObjTypeServices & S2(4697)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceFindthefollowingentryDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(6991)
            Return S2(6992)
        End Get
    End Property
    ''' <summary>
    ''' The True branch reads S2(1205) and the fallback reads S2(7035). These are not an adjacent
    ''' pair like most labels here, so they must be edited separately.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePropertyDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(1205)
            Return S2(7035)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceEnterfiltervalueDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(6993)
            Return S2(6994)
        End Get
    End Property
    ''' <summary>
    ''' The four logged-on filters share the openings S2(7319)/S2(7320) and insert the users or
    ''' computers word. Their closings are not paired in order. On the True branch, 4695 goes with
    ''' the haveloggedonsince properties and 4692 with the haventloggedonsince ones. On the
    ''' fallback, the haveloggedonsince properties use 4693 and the haventloggedonsince ones use
    ''' 4694. Copying an index between branches would give a filter the other filter's closing.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFindUsersthathaveloggedonsinceDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7319) & strFrPopularObjTypeUsers & S2(4695)
            Return S2(7320) & strFrPopularObjTypeUsers & S2(4693)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceFindComputersthathaveloggedonsinceDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7319) & strFrPopularObjTypeComputers & S2(4695)
            Return S2(7320) & strFrPopularObjTypeComputers & S2(4693)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceFindUsersthathaventloggedonsinceDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7319) & strFrPopularObjTypeUsers & S2(4692)
            Return S2(7320) & strFrPopularObjTypeUsers & S2(4694)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceFindComputersthathaventloggedonsinceDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7319) & strFrPopularObjTypeComputers & S2(4692)
            Return S2(7320) & strFrPopularObjTypeComputers & S2(4694)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSelectafolderDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(6977) & strFrPopularObjTypeFolder & S2(2569)
            Return S2(6978) & strFrPopularObjTypeFolder & S2(2569)
        End Get
    End Property
    ''' <summary>
    ''' Uses the S2(235)/S2(2569) wrapper on both branches, so the flag changes nothing.
    ''' strFrInterfaceGroupDP, ObjectDP, MemberDP, ComputerDP and memberofDP below follow the same
    ''' pattern, each with its own inserted word.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLocalGroupDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return S2(235) & strFrPopularObjTypeLocalGroup & S2(2569)
            End If
            Return S2(235) & strFrPopularObjTypeLocalGroup & S2(2569)
        End Get
    End Property
    ''' <summary>
    ''' Joins two words with a connector that depends on the flag: S2(639) when it is True and
    ''' S2(4371) otherwise. The same connector pair appears in
    ''' strFrInterfacefilteronafoundUserorGroupTP.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUserorGroupDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(235) & strFrPopularObjTypeUser & S2(639) & strFrPopularObjTypeGroup & S2(2569)
            Return S2(235) & strFrPopularObjTypeUser & S2(4371) & strFrPopularObjTypeGroup & S2(2569)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceGroupDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(235) & strFrPopularObjTypeGroup & S2(2569)
            Return S2(235) & strFrPopularObjTypeGroup & S2(2569)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceObjectDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(235) & strFrPopularObjTypeObject & S2(2569)
            Return S2(235) & strFrPopularObjTypeObject & S2(2569)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceMemberDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(235) & strFrPopularObjTypeMember & S2(2569)
            Return S2(235) & strFrPopularObjTypeMember & S2(2569)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceComputerDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return S2(235) & strFrPopularObjTypeComputer & S2(2569)
            End If
            Return S2(235) & strFrPopularObjTypeComputer & S2(2569)
        End Get
    End Property
    ''' <summary>
    ''' A six-part text. The object and group words are joined by S2(5977) or S2(5970), and S2(918)
    ''' precedes the memberships word. Only the closing differs from
    ''' strFrInterfaceObjecttocopyGroupmembershipstoDP: 4725/4723 here versus 4726/4724 there.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceObjecttocopyGroupmembershipsfromDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(235) & strFrPopularObjTypeObject & S2(5977) & strFrPopularObjTypeGroup & S2(918) & strFrPopularObjTypeMemberships & S2(4725)
            Return S2(235) & strFrPopularObjTypeObject & S2(5970) & strFrPopularObjTypeGroup & S2(918) & strFrPopularObjTypeMemberships & S2(4723)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceObjecttocopyGroupmembershipstoDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(235) & strFrPopularObjTypeObject & S2(5977) & strFrPopularObjTypeGroup & S2(918) & strFrPopularObjTypeMemberships & S2(4726)
            Return S2(235) & strFrPopularObjTypeObject & S2(5970) & strFrPopularObjTypeGroup & S2(918) & strFrPopularObjTypeMemberships & S2(4724)
        End Get
    End Property
    ''' <summary>
    ''' Shares the True-branch opening S2(7039) with strFrInterfaceReEnterPasswordDP and differs
    ''' from it in the closing, 7045 versus 7049. On the fallback, the openings differ (7046 versus
    ''' 7050) and both labels close with S2(2569).
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEnterPasswordDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7039) & strFrPassword & S2(7045)
            Return S2(7046) & strFrPassword & S2(2569)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceReEnterPasswordDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7039) & strFrPassword & S2(7049)
            Return S2(7050) & strFrPassword & S2(2569)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceEnterUsernameDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return S2(7029)
            End If
            Return S2(7030)
        End Get
    End Property
    ''' <summary>
    ''' S2(7321) is placed on both sides of the users word, and the branches are identical, so the
    ''' flag has no effect. strFrInterfaceDSGroupsDS does the same with the groups word.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDSUsersDS() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7321) & strFrPopularObjTypeUsers & S2(7321)
            Return S2(7321) & strFrPopularObjTypeUsers & S2(7321)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceDSGroupsDS() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7321) & strFrPopularObjTypeGroups & S2(7321)
            Return S2(7321) & strFrPopularObjTypeGroups & S2(7321)
        End Get
    End Property
    ''' <summary>
    ''' The fallback closes with S2(4368), outside the 7024–7027 indices used for the other parts,
    ''' so editing that range does not reach this closing.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFindallgroupswithSpace() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7024) & strFrPopularObjTypeGroups & S2(7025)
            Return S2(7026) & strFrPopularObjTypeGroups & S2(4368)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceAgroupislargewhenithasmorethanSpace() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(6619) & strFrPopularObjTypeGroup & S2(7023)
            Return S2(5614) & strFrPopularObjTypeGroup & S2(7027)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceLoadingcomputerdataPleasebepatientTP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7014) & strFrPopularObjTypeComputer & S2(7015)
            Return S2(7016) & strFrPopularObjTypeComputer & S2(7017)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceRightclicktogotolineTP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7010)
            Return S2(7011)
        End Get
    End Property
    Public ReadOnly Property strFrInterfacefilteronafoundUserorGroupTP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7006) & strFrPopularObjTypeUser & S2(639) & strFrPopularObjTypeGroup & S2(7007)
            Return S2(7008) & strFrPopularObjTypeUser & S2(4371) & strFrPopularObjTypeGroup & S2(7009)
        End Get
    End Property
    ''' <summary>
    ''' Matches strFrInterfacefilteronafoundUserorGroupTP in its fallback connector S2(4371) and its
    ''' closings S2(7007)/S2(7009). However, the True branch joins the words with S2(7332) instead
    ''' of S2(639), and the openings are 7331/7333.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceoranActiveDirectoryUserorGroupTP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7331) & strFrPopularObjTypeUser & S2(7332) & strFrPopularObjTypeGroup & S2(7007)
            Return S2(7333) & strFrPopularObjTypeUser & S2(4371) & strFrPopularObjTypeGroup & S2(7009)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceandshowTP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return S2(7004)
            End If
            Return S2(7005)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceThetrialdatehasexpiredTP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return S2(7002)
            End If
            Return S2(7003)
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceYouhave1trialdayleftTP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return S2(7000)
            End If
            Return S2(7001)
        End Get
    End Property
    ''' <summary>
    ''' The fallback reads S2(3422) rather than an index next to 6999, so the two branches are
    ''' edited at unrelated positions.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceright() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return S2(6999)
            End If
            Return S2(3422)
        End Get
    End Property
    ''' <summary>
    ''' Both disabled-object list labels share the openings 5374/5375 and the closing S2(1332).
    ''' strFrInterfacerightSpaceListdisabledComputers differs only by inserting the computers word.
    ''' </summary>
    Public ReadOnly Property strFrInterfacerightSpaceListdisabledUsers() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(5374) & strFrPopularObjTypeUsers & S2(1332)
            Return S2(5375) & strFrPopularObjTypeUsers & S2(1332)
        End Get
    End Property
    Public ReadOnly Property strFrInterfacerightSpaceListdisabledComputers() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(5374) & strFrPopularObjTypeComputers & S2(1332)
            Return S2(5375) & strFrPopularObjTypeComputers & S2(1332)
        End Get
    End Property
    Public ReadOnly Property strFrInterfacememberofDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return S2(235) & strFrAdMemberOf & S2(2569)
            End If
            Return S2(235) & strFrAdMemberOf & S2(2569)
        End Get
    End Property
    ''' <summary>
    ''' There is no closing part. Both branches return S2(918) followed by
    ''' strFrPopularObjTypeDelObjects, so the result is the same whatever the flag.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceDeletedObjects() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(918) & strFrPopularObjTypeDelObjects
            Return S2(918) & strFrPopularObjTypeDelObjects
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceNewwindow() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(7028)
            Return S2(7032)
        End Get
    End Property
    ''' <summary>
    ''' The True branch opens with S2(877) and the fallback with S2(7031), and the closings are 7033
    ''' and 7034. Only the inserted strFrPopularObjTypeObjects word is common to both branches.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesureyouwanttodeletetheseobjects() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then _
                Return S2(877) & strFrPopularObjTypeObjects & S2(7033)
            Return S2(7031) & strFrPopularObjTypeObjects & S2(7034)
        End Get
    End Property

End Module
End Namespace

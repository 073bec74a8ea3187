Imports Localization

Namespace AducPlus
	''' <summary>
	''' Fills the properties form for a memberOf line: the caption, built-in group warnings, and
	''' three lists of items that would lose effective memberships. GetTreeExluded must run before
	''' SetTab, which only reads the lists.
	''' </summary>
	Public Class SFDrawMemberOf
		Dim frmThis As FormSecond
		Dim Line As DrawLine
		Dim frmAsk As FormSecond

		Dim lstExclude As ArrayList, lstExcludeMin As ArrayList, lstExcludeMem As ArrayList

		''' <summary>
		''' reguired parameters : current form and the line
		''' </summary>
		''' <param name = "sForm">form</param>
		''' <param name = "sLine">line</param>
		Sub New(ByVal sForm As FormSecond, ByVal sLine As DrawLine)
			frmThis = sForm
			Line = sLine
			' The asking form supplies InheritedItem and the form type used for the member
			' expansion.
			frmAsk = frmThis.AskingForm
		End Sub

		''' <summary>
		''' Handeling and loading the form
		''' </summary>
		Public Sub LoadToForm()
			'give caption name
			SetCaption()
			'handel the inherited membership line
			HandelInheritedMembership()
			'manage the message boxes
			HandelProblems()
			'get the tree view
			GetTreeExluded()
			'set individual tabs
			SetTab(frmThis.myTabPage1)
		End Sub

		''' <summary>
		''' give caption name
		''' </summary>
		Private Sub SetCaption()
			frmThis.Text = InterfaceStrings2.strFrInterfaceSpaceMembershipBetween(Line.GroupFrom.lItem.Text, Line.GroupTo.lItem.Text)
		End Sub

		''' <summary>
		''' handel the inherited membership line
		''' </summary>
		Private Sub HandelInheritedMembership()
			' Here the third tab is removed, not the second. The remaining tabs are still told
			' apart by their text.
			If Line.GroupFrom.lItem.AdsPath <> frmAsk.InheritedItem.AdsPath Then Exit Sub
			'removing the third tabpage
			frmThis.myTabControl1.Controls.Remove(frmThis.myTabPage3)
		End Sub

		''' <summary>
		''' manage the message boxes
		''' </summary>
		Private Sub HandelProblems()
			' From is checked first, so when both ends are Domain Computers or Domain Users, only
			' the From group is named in the message.
			If Line.GroupFrom.lItem.AdsPath = Line.GroupFrom.lItem.AddDomain.DomainComputers.AdsPath Or Line.GroupFrom.lItem.AdsPath = Line.GroupFrom.lItem.AddDomain.DomainUsers.AdsPath Then
				'askedif true
				Call New MessageAsker(frmThis).AskMessageBox(InterfaceStrings.strFrInterfaceThisisabuiltingroupOnlythoseLinemembers(Line.GroupFrom.lItem.Text), InterfaceStrings2.strFrInterfaceInformation)
			ElseIf Line.GroupTo.lItem.AdsPath = Line.GroupTo.lItem.AddDomain.DomainComputers.AdsPath _
			Or Line.GroupTo.lItem.AdsPath = Line.GroupTo.lItem.AddDomain.DomainUsers.AdsPath Then
				'askedif true
				Call New MessageAsker(frmThis).AskMessageBox(InterfaceStrings.strFrInterfaceThisisabuiltingroupOnlythoseLinemembers(Line.GroupTo.lItem.Text), InterfaceStrings2.strFrInterfaceInformation)
			End If
		End Sub

		''' <summary>
		''' gets the trr view with excluded items
		''' </summary>
		Private Sub GetTreeExluded()
			'those items that are here in treeview in TO : will be excluded from FROM
			lstExclude = (New SFDrawExcludedItems(frmThis, GetMemberOfs(Line.GroupTo.lItem, Line.GroupFrom.lItem.AdsPath, Line.GroupTo.lItem.AdsPath), _
			GetMemberOfs(Line.GroupFrom.lItem, Nothing, Nothing))).GetArray
			'those items that are here in treeview in FROM : will be excluded from TO
			lstExcludeMin = (New SFDrawExcludedItems(frmThis, GetMemberships(Line.GroupFrom.lItem, Line.GroupTo.lItem.AdsPath, Line.GroupFrom.lItem.AdsPath), _
			GetMemberships(Line.GroupTo.lItem, Nothing, Nothing))).GetArray
			'those items that are here in treeview in FROM and the inherited membership and it ends with red line : will be excluded from TO
			If Not Line.GroupTo.IsRed Then
				'the ShouldExclude list
				lstExcludeMem = (New SFDrawExcludedItems(frmThis, GetMemberships(frmAsk.InheritedItem, Line.GroupTo.lItem.AdsPath, Line.GroupFrom.lItem.AdsPath), _
				GetMemberships(Line.GroupTo.lItem, Nothing, Nothing))).GetArray
			Else
				'the ShouldExclude list
				lstExcludeMem = (New SFDrawExcludedItems(frmThis, GetMemberships(frmAsk.InheritedItem, Nothing, Line.GroupFrom.lItem.AdsPath), _
				GetMemberships(Line.GroupTo.lItem, Nothing, Nothing))).GetArray
			End If
		End Sub
		''' <summary>
		''' get the temp effective Memberof list
		''' </summary>
		''' <param name = "sLItm">LItem</param>
		''' <param name = "sFromOu">FromOU</param>
		''' <param name = "sToOu">ToOU</param>
		Private Function GetMemberships(ByVal sLItm As myListViewItem, ByVal sFromOu As String, ByVal sToOu As String) As ArrayList
			' Both paths are passed on unchanged; Nothing for both gives the full list.
			Dim NwObj As New ADEffMemberShips(sLItm.AdsPath, sFromOu, sToOu)
			NwObj.MemberOfs()
			Return NwObj.EffectiveMemberships
		End Function
		''' <summary>
		''' get the temp effective Member list
		''' </summary>
		''' <param name = "sLItm">LItem</param>
		''' <param name = "sFromOu">FromOU</param>
		''' <param name = "sToOu">ToOU</param>
		Private Function GetMemberOfs(ByVal sLItm As myListViewItem, ByVal sFromOu As String, ByVal sToOu As String) As ArrayList
			Dim NwObj As New ADEffMemberShips(sLItm.AdsPath, sFromOu, sToOu)
			' Foreign domains are included only when the asking form is of the IncFDomains type.
			NwObj.Members(frmAsk.FormType.TypeIsDrawAndmembersIncFDomains)
			Return NwObj.EffectiveMemberships
		End Function

#Region " Set the tab page "
		''' <summary>
		''' Each of the three handlers tests the tab text, and at most one acts. The lists must
		''' already be filled by LoadToForm.
		''' </summary>
		Public Sub SetTab(ByVal sTabPage As myTabPage)
			'----------------------------------
			'for MemberOfs
			'----------------------------------
			SetTab_MemberOfs(sTabPage)
			'----------------------------------
			'for Memberships
			'----------------------------------
			SetTab_Memberships(sTabPage)
			'----------------------------------
			'for MembershipsNested
			'----------------------------------
			SetTab_MembershipsNested(sTabPage)
		End Sub

		Private Sub SetTab_MemberOfs(ByVal a As myTabPage)
			' A tab whose text is neither the members nor the memberOfs string lands here.
			If a.Text = LocalizedStrings.strFrAdMembers Or a.Text = LocalizedStrings.strFrAdMemberOfs Then Exit Sub
			'this is the to groups memberof in the case of drawmemberof : the groupfrom members excluded from to group memberof
			frmThis.myLabel1.Text = InterfaceStrings2.strFrInterfaceWillLoseEffectiveMemberOfs(frmAsk.InheritedItem.Text)
			Dim ExcludedToListView As New SFDrawExcludedToListView(frmThis)
			' lstExcludeMem is built from the inherited item. When GroupTo is red, the To path is
			' left out of the narrowing.
			ExcludedToListView.AddItemsToListview(lstExcludeMem)
		End Sub
		Private Sub SetTab_Memberships(ByVal a As myTabPage)
			If a.Text <> LocalizedStrings.strFrAdMembers Then Exit Sub
			'this is the FROM groups memberof in the case of drawmemberof : the to groups memberof excluded from FROM group memberof
			frmThis.myLabel1.Text = InterfaceStrings2.strFrInterfaceWillLoseEffectiveMembers(Line.GroupTo.lItem.Text)
			'set tab items
			Dim ExcludedToListView As New SFDrawExcludedToListView(frmThis)
			' lstExclude was built from the To group's expansion, narrowed by the From and To
			' paths.
			ExcludedToListView.AddItemsToListview(lstExclude)
		End Sub
		Private Sub SetTab_MembershipsNested(ByVal a As myTabPage)
			If a.Text <> LocalizedStrings.strFrAdMemberOfs Then Exit Sub
			'this is the FROM groups memberof in the case of drawmemberof : the from groups memberof excluded from to group memberof, aka the members will lose the transitive memberships
			frmThis.myLabel1.Text = InterfaceStrings2.strFrInterfaceWillLoseEffectiveMemberOfs(Line.GroupFrom.lItem.Text)
			Dim ExcludedToListView As New SFDrawExcludedToListView(frmThis)
			' lstExcludeMin was built from the From group's expansion, narrowed by the To and From
			' paths.
			ExcludedToListView.AddItemsToListview(lstExcludeMin)
		End Sub

#End Region
	End Class
End Namespace

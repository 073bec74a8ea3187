' Turns checked tree nodes that describe logged actions into rollback records, then runs each
' record through a fixed set of rollback handlers. AddRollBackData receives a node's text, full
' event message and event id. SetProps first switches the application language using that record,
' then fills fields by position from the comma-split text, with the event id choosing the
' positions. RollBack walks the tree's top-level nodes from last to first and builds a record for
' each checked node. It then passes every record to all seven handlers, reports records whose
' IsHandled is still False, and calls ResetAll at most once, after every item has run. The
' language is always restored and Finish always runs.
Imports System.Globalization
Imports Localization

Namespace AducPlus

	''' <summary>
	''' One record per logged action. Fields are filled only by DoSetProps, and any field that the
	''' event id's case does not touch stays Nothing.
	''' </summary>
	Public Class AddRollBackData
#Region "Data"
		Public PropData As AddProp
		Public AddDomain As AddDomain

		Public Name As String
		Public NewValue As String
		Public CachedValue As String
		Public EventId As Integer
		Public ServiceName As String
		Public ProcessCommandLine As String
		Public ProcessID As String
		Public Computer As String
		Public DirPath As String
		Public FilePath As String
		Public ShareName As String
		Public FolderName As String
		Public LocalPath As String
		Public StateMustBe As String
		Public DnsDomain As String
		Public CurrentValue As String
		Public AdsPath As String
		Public Text As String
		Public FullEventMessage As String
		Public IsHandled As Boolean
#End Region

#Region "P"
		''' <summary>
		''' Only three node values are copied here. Nothing is parsed until SetProps runs, and
		''' ArrSplit and ArrStrings split their source lazily on first read.
		''' </summary>
		Public Sub New(ByVal sNode As myTreeNode)
			FullEventMessage = sNode.FullEventMessage
			Text = sNode.Text
			EventId = sNode.EventID
		End Sub
#End Region

#Region "M"
		''' <summary>
		''' ConvertLanguage runs before parsing, so any language it sets is already in effect when
		''' DoSetProps reads the localized label strings.
		''' </summary>
		Public Sub SetProps()

			Helpers.AppHelper.ConvertLanguage(Me)

			DoSetProps()

		End Sub

		''' <summary>
		''' Every case reads only odd indexes of ArrSplit, so values sit at positions 1, 3, 5 and so
		''' on of the comma split. For example, with event 1002 and Text "a,b,c,d,e,f", Name is b,
		''' NewValue is d and DnsDomain is f. A value that itself contains a comma shifts every
		''' later field. An index past the end throws, and fields set before that point keep their
		''' values. An event id with no case leaves all fields unset.
		''' </summary>
		Public Sub DoSetProps()
			Try

				Select Case EventId
					' Only the property label comes from an index here. The move target and the
					' domain are cut from the whole Text by the marker-based helpers below.
					Case 1001
						PropData = New AddProp(ArrSplit(1))
						Name = ArrSplit(3)
						NewValue = SetRbIntMoveStr(Text)
						DnsDomain = SetRbIntDomainFromDn(Text)
						AddDomain = New ADDomain().GetDomainFromDnsName(SetRbIntDomainFromDn(Text))

					Case 1002
						PropData = New AddProp(LocalizedStrings.strFrRestoreObject)
						Name = ArrSplit(1)
						NewValue = ArrSplit(3)
						DnsDomain = ArrSplit(5)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(5))

					Case 1003
						PropData = New AddProp(LocalizedStrings.strFrADLocation)
						Name = ArrSplit(1)
						NewValue = ArrSplit(3)
						CachedValue = ArrSplit(5)
						DnsDomain = ArrSplit(7)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(7))

					Case 1004
						PropData = New AddProp(LocalizedStrings.strFrAdName)
						Name = ArrSplit(1)
						DnsDomain = ArrSplit(3)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(3))

					Case 1005
						PropData = New AddProp(LocalizedStrings.strFrAdAccountisdisabled)
						Name = ArrSplit(1)
						NewValue = Boolean.FalseString
						DnsDomain = ArrSplit(5)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(5))

					Case 1006
						PropData = New AddProp(LocalizedStrings.strFrAdAccountisdisabled)
						Name = ArrSplit(1)
						NewValue = Boolean.TrueString
						DnsDomain = ArrSplit(5)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(5))

					Case 1007
						PropData = New AddProp(LocalizedStrings.strFrDeleteObject)
						Name = ArrSplit(1)
						NewValue = ArrSplit(3)
						DnsDomain = ArrSplit(5)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(5))

					Case 1008
						PropData = New AddProp(LocalizedStrings.strFrAdName)
						Name = ArrSplit(7)
						NewName = ArrSplit(5)
						NewValue = ArrSplit(5)
						DnsDomain = ArrSplit(9)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(9))

					Case 1009
						PropData = New AddProp(LocalizedStrings.strFrDeleteObject)
						Name = ArrSplit(1)
						NewValue = ArrSplit(3)
						DnsDomain = ArrSplit(5)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(5))

					' Events 2001 and 2004 pass the logged state at index 5 to
					' SetRollBackStateFromEventMessage, which fills NewValue and StateMustBe. The
					' other service cases take NewValue straight from index 5 or leave it unset.
					Case 2001
						PropData = New AddProp(WmiLabels.strFrServiceName)
						ServiceName = ArrSplit(1)
						Computer = ArrSplit(3)
						DnsDomain = ArrSplit(7)
						SetRollBackStateFromEventMessage(Me, ArrSplit(5))

					Case 2002
						PropData = New AddProp(WmiLabels.strFrServiceName)
						ServiceName = ArrSplit(1)
						Computer = ArrSplit(3)
						NewValue = ArrSplit(5)
						DnsDomain = ArrSplit(9)

					Case 2003
						PropData = New AddProp(WmiLabels.strFrServiceName)
						ServiceName = ArrSplit(1)
						Computer = ArrSplit(3)
						DnsDomain = ArrSplit(5)

					Case 2004
						PropData = New AddProp(WmiLabels.strFrServiceName)
						ServiceName = ArrSplit(1)
						Computer = ArrSplit(3)
						DnsDomain = ArrSplit(7)
						SetRollBackStateFromEventMessage(Me, ArrSplit(5))

					Case 2005
						PropData = New AddProp(WmiLabels.strFrServiceName)
						ServiceName = ArrSplit(1)
						Computer = ArrSplit(3)
						DnsDomain = ArrSplit(5)

					Case 2006
						PropData = New AddProp(WmiLabels.strFrServiceName)
						ServiceName = ArrSplit(1)
						Computer = ArrSplit(3)
						NewValue = ArrSplit(5)
						DnsDomain = ArrSplit(9)
					Case 3001
						PropData = New AddProp(WmiLabels.strFrProcessId)
						ProcessCommandLine = ArrSplit(1)
						ProcessID = ArrSplit(3)
						Computer = ArrSplit(5)
						DnsDomain = ArrSplit(7)

					Case 3002
						PropData = New AddProp(WmiLabels.strFrProcessId)
						ProcessCommandLine = ArrSplit(1)
						ProcessID = ArrSplit(3)
						Computer = ArrSplit(5)
						DnsDomain = ArrSplit(7)

					Case 3003
						PropData = New AddProp(WmiLabels.strFrProcessId)
						ProcessCommandLine = ArrSplit(1)
						ProcessID = ArrSplit(3)
						Computer = ArrSplit(5)
						NewValue = ArrSplit(7)
						DnsDomain = ArrSplit(11)

					' The share and file cases set no PropData, so it stays Nothing for these
					' event ids.
					Case 5004
						ShareName = ArrSplit(1)
						Computer = ArrSplit(3)
						FolderName = ArrSplit(5)
						LocalPath = ArrSplit(7)
						DnsDomain = ArrSplit(9)

					Case 5005
						ShareName = ArrSplit(1)
						Computer = ArrSplit(3)
						FolderName = ArrSplit(5)
						LocalPath = ArrSplit(7)
						DnsDomain = ArrSplit(9)

					Case 5002
						FilePath = ArrSplit(1)

					Case 5006
						DirPath = ArrSplit(1)
						Computer = ArrSplit(3)
						DnsDomain = ArrSplit(5)

					Case 5007
						DirPath = ArrSplit(1)
						Computer = ArrSplit(3)
						DnsDomain = ArrSplit(5)

					Case 5009
						DirPath = ArrSplit(1)
						Computer = ArrSplit(3)
						DnsDomain = ArrSplit(5)

					' The label at index 1 goes through SetRbInt1005ADNameToSam, so the three AD
					' membership and password labels become their SAM counterparts.
					Case 5011
						PropData = New AddProp(SetRbInt1005ADNameToSam(ArrSplit(1)))
						ShareName = ArrSplit(3)
						FolderName = ArrSplit(5)
						LocalPath = ArrSplit(7)
						Computer = ArrSplit(9)
						NewValue = ArrSplit(11)
						CurrentValue = ArrSplit(13)
						DnsDomain = ArrSplit(15)

					Case 7001
						PropData = New AddProp(SetRbInt1005ADNameToSam(ArrSplit(1)))
						Name = ArrSplit(3)
						Computer = ArrSplit(5)
						NewValue = ArrSplit(7)
						CurrentValue = ArrSplit(9)
						DnsDomain = ArrSplit(11)

					Case 7002
						PropData = New AddProp(LocalizedStrings.strFrSamName)
						Name = ArrSplit(3)
						Computer = ArrSplit(5)
						NewValue = ArrSplit(3)
						DnsDomain = ArrSplit(7)

					Case 7003
						PropData = New AddProp(LocalizedStrings.strFrSamName)
						Name = ArrSplit(1)
						Computer = ArrSplit(3)
						NewValue = Boolean.FalseString
						DnsDomain = ArrSplit(5)

					Case 7004
						PropData = New AddProp(LocalizedStrings.strFrSamName)
						Name = ArrSplit(1)
						Computer = ArrSplit(3)
						NewValue = Boolean.TrueString
						DnsDomain = ArrSplit(5)

					Case 7005
						PropData = New AddProp(LocalizedStrings.strFrSamName)
						Name = ArrSplit(1)
						Computer = ArrSplit(3)
						DnsDomain = ArrSplit(5)

					Case 7006
						PropData = New AddProp(LocalizedStrings.strFrSamName)
						Name = ArrSplit(1)
						Computer = ArrSplit(3)
						DnsDomain = ArrSplit(5)

					Case 7007
						PropData = New AddProp(LocalizedStrings.strFrSamName)
						Name = ArrSplit(9)
						Computer = ArrSplit(5)
						NewValue = ArrSplit(7)
						DnsDomain = ArrSplit(11)

					' The 11xxx cases fill AdsPath and resolve AddDomain from the same DnsDomain
					' value.
					Case 11001
						AdsPath = ArrSplit(3)
						NewValue = ArrSplit(1)
						DnsDomain = ArrSplit(5)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(5))

					Case 11002
						AdsPath = ArrSplit(3)
						NewValue = ArrSplit(1)
						DnsDomain = ArrSplit(5)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(5))

					Case 11003
						AdsPath = ArrSplit(1)
						DnsDomain = ArrSplit(3)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(3))

					Case 11004
						AdsPath = ArrSplit(1)
						DnsDomain = ArrSplit(3)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(3))

					Case 11005
						AdsPath = ArrSplit(1)
						DnsDomain = ArrSplit(3)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(3))

					Case 11006
						AdsPath = ArrSplit(1)
						NewValue = ArrSplit(5)
						CachedValue = ArrSplit(7)
						DnsDomain = ArrSplit(3)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(3))

					Case 11007
						AdsPath = ArrSplit(1)
						DnsDomain = ArrSplit(3)
						AddDomain = New ADDomain().GetDomainFromDnsName(ArrSplit(3))

					' The 12xxx cases set no domain, only a path and sometimes NewValue.
					Case 12001
						DirPath = ArrSplit(3)
						NewValue = ArrSplit(1)

					Case 12002
						DirPath = ArrSplit(3)
						NewValue = ArrSplit(1)

					Case 12003
						DirPath = ArrSplit(1)

					Case 12004
						DirPath = ArrSplit(1)

					Case 12005
						DirPath = ArrSplit(1)

					Case 12006
						DirPath = ArrSplit(1)
						NewValue = ArrSplit(5)

					Case 12007
						DirPath = ArrSplit(1)

				End Select

			Catch ex As Exception
				' A parse failure is reported and swallowed here. The caller still receives the
				' record with whatever fields were set before the failure.
				Dim Err As New ErrControl(ex)
				Err.FormErCon()
			End Try
		End Sub

		''' <summary>
		''' Maps the logged service state to the menu action that reverses it, plus the state the
		''' service must be in. For example, Started gives the stop action and StateMustBe Started,
		''' and Paused gives resume with StateMustBe Paused. The pending states map like the settled
		''' ones: StopPending acts as Stopped, and StartPending acts as Started. Matching uses exact
		''' string equality, and an unmatched state leaves both fields unchanged.
		''' </summary>
		Private Sub SetRollBackStateFromEventMessage(ByVal roll As AddRollBackData, ByVal NewState As String)
			If NewState = WmiMessages.strFrWmiServiceStateRestarted Then
				roll.NewValue = MenuStrings.strFrMenuServiceStateRestart
				roll.StateMustBe = WmiMessages.strFrWmiServiceStateStarted
			ElseIf NewState = WmiMessages.strFrWmiServiceStateResumed Then
				roll.NewValue = MenuStrings.strFrMenuServiceStatePause
				roll.StateMustBe = WmiMessages.strFrWmiServiceStateStarted
			ElseIf NewState = WmiMessages.strFrWmiServiceEventViewerStateStopped Then
				roll.NewValue = MenuStrings.strFrMenuServiceStateStart
				roll.StateMustBe = WmiMessages.strFrWmiServiceStateStopped
			ElseIf NewState = WmiMessages.strFrWmiServiceStateStarted Then
				roll.NewValue = MenuStrings.strFrMenuServiceStateStop
				roll.StateMustBe = WmiMessages.strFrWmiServiceStateStarted
			ElseIf NewState = WmiMessages.strFrWmiServiceStatePaused Then
				roll.NewValue = MenuStrings.strFrMenuServiceStateResume
				roll.StateMustBe = WmiMessages.strFrWmiServiceStatePaused
			ElseIf NewState = WmiMessages.strFrWmiServiceStateStopPending Then
				roll.NewValue = MenuStrings.strFrMenuServiceStateStart
				roll.StateMustBe = WmiMessages.strFrWmiServiceStateStopped
			ElseIf NewState = WmiMessages.strFrWmiServiceStateStartPending Then
				roll.NewValue = MenuStrings.strFrMenuServiceStateStop
				roll.StateMustBe = WmiMessages.strFrWmiServiceStateStarted
			End If
		End Sub

		''' <summary>
		''' Returns the text between the end of the first from-marker and the start of the first
		''' to-marker. If the from-marker ends at index 10 and the to-marker starts at index 15, the
		''' result is the 5 characters at 10 to 14. A missing to-marker, or one that comes before
		''' PosFrom, gives a negative length, and Substring throws.
		''' </summary>
		Private Function SetRbIntMoveStr(ByVal Res As String) As String
			'text: "Object C:/... from X to Y moved."
			Dim PosFrom, PosTo As Integer
			PosFrom = Res.IndexOf(LocalizedStrings2.strFrInterfaceSpaceFromSpace) + LocalizedStrings2.strFrInterfaceSpaceFromSpace.Length
			PosTo = Res.IndexOf(LocalizedStrings2.strFrInterfaceSpaceToSpace)
			Return Res.Substring(PosFrom, PosTo - PosFrom)
		End Function

		''' <summary>
		''' PosTo is the last dot marker in Res, which ends the domain name. It must lie after
		''' PosFrom, or Substring throws.
		''' </summary>
		Private Function SetRbIntDomainFromDn(ByVal Res As String) As String
			'text: "Object C:/... in domain xxx.xxx."
			Dim PosFrom, PosTo As Integer
			' If the in-domain marker is absent, IndexOf returns -1, so PosFrom becomes the marker
			' length minus one and the cut starts near the front of Res rather than failing.
			PosFrom = Res.IndexOf(LocalizedStrings2.strFrInterfaceInDomainSpace) + LocalizedStrings2.strFrInterfaceInDomainSpace.Length
			PosTo = Res.LastIndexOf(LocalizedStrings2.strFrInterfaceDot)
			Return Res.Substring(PosFrom, PosTo - PosFrom)
		End Function

		''' <summary>
		''' Only three AD labels are translated to their SAM counterparts. Any other label is
		''' returned unchanged.
		''' </summary>
		Private Function SetRbInt1005ADNameToSam(ByVal Res As String) As String
			If Res = LocalizedStrings.strFrAdMembers Then
				Res = LocalizedStrings.strFrSamMembers
			ElseIf Res = LocalizedStrings.strFrAdMemberOf Then
				Res = LocalizedStrings.strFrSamMemberOf
			ElseIf Res = LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon Then
				Res = LocalizedStrings.strFrSamUserMustchangepasswordatnextlogon
			End If
			Return Res
		End Function
#End Region

#Region "gS"

		Private strNewName As String
		Private strServicePathToExeFileConv As String


		''' <summary>
		''' When NewName is unset, the first read copies Name and caches it, so a later change to
		''' Name is not seen. Assigning Nothing makes the next read fall back to Name again.
		''' </summary>
		Public Property NewName As String
			Get
				If strNewName Is Nothing Then
					strNewName = Name
				End If
				Return strNewName
			End Get
			Set(ByVal value As String)
				strNewName = value
			End Set
		End Property

		''' <summary>
		''' When the command line starts with a double quote, the result is the text between the
		''' first two quotes: a quoted path followed by arguments yields the path alone. Otherwise
		''' the whole command line is returned, arguments included. ProcessCommandLine must be set
		''' before this is read, and only the 3001 to 3003 cases set it.
		''' </summary>
		Public ReadOnly Property PathToExe() As String
			Get

				strServicePathToExeFileConv = ProcessCommandLine

				If ProcessCommandLine.StartsWith(Chr(34)) Then
					strServicePathToExeFileConv = Split(ProcessCommandLine, Chr(34))(1)
				End If

				Return strServicePathToExeFileConv
			End Get
		End Property

#End Region

#Region "lan"
		Private lAddLang As AddLanguage
		Private larrSplit(), larrStrings(), larrLanguages() As String
		Private bIsAd, bIsSam As Boolean
		Private strLanguageString As String
		Private bHasLanguage As Boolean
		Private strLanguage As String
		Private bLanguageInterface, bLanguageMenus, bLanguageWMI, bLanguageAD As Boolean

		''' <summary>
		''' Built once from the language properties on first read, so later reads return the same
		''' object.
		''' </summary>
		Public ReadOnly Property AddLang As AddLanguage
			Get
				If lAddLang Is Nothing Then
					lAddLang = New AddLanguage(Language, LanguageInterface, LanguageMenus, LanguageWMI, LanguageAD)
				End If
				Return lAddLang
			End Get
		End Property

		''' <summary>
		''' Split once and cached, so Text is not re-read after the first access.
		''' </summary>
		Public ReadOnly Property ArrSplit() As String()
			Get
				If larrSplit Is Nothing Then
					larrSplit = Split(Text, ",")
				End If
				Return larrSplit
			End Get
		End Property

		''' <summary>
		''' True for event ids 1001 to 1999. For any other id the getter ends without a Return, so
		''' VB yields False; for example, 1003 gives True and 2001 gives False.
		''' </summary>
		Public Property IsAd As Boolean
			Get
				If EventId > 1000 And EventId < 2000 Then
					bIsAd = True
					Return bIsAd
				End If
			End Get
			Set(ByVal value As Boolean)
				bIsAd = value
			End Set
		End Property

		''' <summary>
		''' True for event ids 7001 to 7999. For any other id it yields False, in the same way as
		''' IsAd.
		''' </summary>
		Public Property IsSam As Boolean
			Get
				If EventId > 7000 And EventId < 8000 Then
					bIsSam = True
					Return bIsSam
				End If
			End Get
			Set(ByVal value As Boolean)
				bIsSam = value
			End Set
		End Property

		''' <summary>
		''' The part of FullEventMessage after the first pipe carries the language settings read by
		''' the properties below.
		''' </summary>
		Public ReadOnly Property ArrStrings() As String()
			Get
				If larrStrings Is Nothing Then
					larrStrings = Split(FullEventMessage, "|")
				End If
				Return larrStrings
			End Get
		End Property


		''' <summary>
		''' True only when the message has exactly two pipe-separated parts. A message with three
		''' parts gets the defaults. Once set, the flag is never cleared.
		''' </summary>
		Public ReadOnly Property HasLanguage As Boolean
			Get
				If ArrStrings.Length = 2 Then
					bHasLanguage = True
				End If
				Return bHasLanguage
			End Get
		End Property
		''' <summary>
		''' Stays Nothing when there is no language part. In that case the check is repeated on each
		''' read.
		''' </summary>
		Public ReadOnly Property LanguageString As String
			Get
				If strLanguageString Is Nothing Then
					If HasLanguage Then
						strLanguageString = ArrStrings(1)
					End If
				End If
				Return strLanguageString
			End Get
		End Property
		''' <summary>
		''' Indexes 0 to 4 are read below: the language name first, then four flags.
		''' </summary>
		Public ReadOnly Property ArrLanguages() As String()
			Get
				If larrLanguages Is Nothing Then
					larrLanguages = Split(LanguageString, Separators.CommaInRoundbracket)
				End If
				Return larrLanguages
			End Get
		End Property


		''' <summary>
		''' Defaults to TertiaryStrings.Text001 when the message has no language part.
		''' </summary>
		Public ReadOnly Property Language As String
			Get
				strLanguage = TertiaryStrings.Text001
				If HasLanguage Then
					strLanguage = ArrLanguages(0)
				End If
				Return strLanguage
			End Get
		End Property

		''' <summary>
		''' This and the next three flags default to True without a language part. With one, CBool
		''' converts indexes 1 to 4; text that is not a boolean or a number throws
		''' InvalidCastException, and fewer than five parts throws an index error.
		''' </summary>
		Public ReadOnly Property LanguageInterface As Boolean
			Get
				bLanguageInterface = True
				If HasLanguage Then
					bLanguageInterface = CBool(ArrLanguages(1))
				End If
				Return bLanguageInterface
			End Get
		End Property


		Public ReadOnly Property LanguageMenus As Boolean
			Get
				bLanguageMenus = True
				If HasLanguage Then
					bLanguageMenus = CBool(ArrLanguages(2))
				End If
				Return bLanguageMenus
			End Get
		End Property


		Public ReadOnly Property LanguageWMI As Boolean
			Get
				bLanguageWMI = True
				If HasLanguage Then
					bLanguageWMI = CBool(ArrLanguages(3))
				End If
				Return bLanguageWMI
			End Get
		End Property


		Public ReadOnly Property LanguageAD As Boolean
			Get
				bLanguageAD = True
				If HasLanguage Then
					bLanguageAD = CBool(ArrLanguages(4))
				End If
				Return bLanguageAD
			End Get
		End Property
#End Region
	End Class

	''' <summary>
	''' Collects records from a tree, then drives them through lazily created handlers that all
	''' share the same form.
	''' </summary>
	Public Class RollBack

#Region "Data"
		Private oFormSecond As FormSecond
		''' <summary>
		''' Holds the record of every checked node, whatever its event id, in collection order.
		''' </summary>
		Private alDeleteADObjectItems As New ArrayList
		''' <summary>
		''' Set only by CheckProfileGroupReset and read by AdReset once all items have run. It is
		''' never cleared, so ResetAll runs at most once per instance.
		''' </summary>
		Private bDoAdReset As Boolean

#End Region


#Region "P"
		Public Sub New(ByVal sForm As FormSecond)
			oFormSecond = sForm
		End Sub
#End Region


#Region "M"
		''' <summary>
		''' The Finally block restores the language and runs Finish even when collecting or running
		''' throws, because items switch the language as they go.
		''' </summary>
		Public Sub DoRollBack(ByVal sTreeView As myTreeView)
			Try

				GetRollBackItems(sTreeView)

				RunCollectedItems()

			Catch ex As Exception
				Dim Err As New ErrControl(ex)
				Err.FormErCon()
			Finally

				Helpers.AppHelper.RestoreLanguage()

				Dim oFinish As New Finish
				oFinish.DoFinish()

			End Try
		End Sub

		Private Sub GetRollBackItems(ByVal sTreeView As myTreeView)
			' Only top-level nodes are visited, from last to first. If A, B and C are all checked,
			' the list holds C, B, A, and they run in that order.
			For I As Integer = sTreeView.Nodes.Count - 1 To 0 Step -1
				GetRbItemCollection(CType(sTreeView.Nodes(I), myTreeNode))
			Next
		End Sub

		Private Sub GetRbItemCollection(ByVal oNode As myTreeNode)
			If oNode.Checked = False Then Exit Sub

			alDeleteADObjectItems.Add(GetRollBackItem(oNode))
		End Sub

		Private Function GetRollBackItem(ByVal oNode As myTreeNode) As AddRollBackData
			Dim oRbItem As AddRollBackData
			oRbItem = SetRbItemData(oNode)
			SetRollBackError(oRbItem)
			Return oRbItem
		End Function

		Private Function SetRbItemData(ByVal oNode As myTreeNode) As AddRollBackData
			Dim rbItem As New AddRollBackData(oNode)
			rbItem.SetProps()
			Return rbItem
		End Function


		''' <summary>
		''' Only event ids below 2000 are cleaned. Each string from Arrs.ArrFSPmessages is removed
		''' from Name, and for 1001 also from NewValue. If parsing left Name as Nothing, Replace
		''' throws, the catch reports it, and the remaining strings are not removed.
		''' </summary>
		Private Sub SetRollBackError(ByVal oRbItem As AddRollBackData)
			If oRbItem.EventId >= 2000 Then Exit Sub

			Try

				For Each Str As String In Arrs.ArrFSPmessages()
					oRbItem.Name = oRbItem.Name.Replace(Str, String.Empty)

					If oRbItem.EventId = 1001 Then
						Dim st As String = oRbItem.NewValue.ToString
						st = st.Replace(Str, String.Empty)
						oRbItem.NewValue = st
					End If

				Next

			Catch ex As Exception
				Dim Err As New ErrControl(ex)
				Err.FormErCon()
			End Try
		End Sub


#End Region

#Region "gS"
		''' <summary>
		''' Each handler is created on first use and reused for every item of this instance, and all
		''' of them receive the same form.
		''' </summary>
		Private oRollAD As RollBackAD
		Private oRollAdSEC As RollBackAdSEC
		Private oRollSam As RollBackSAM
		Private oRollService As RollBackService
		Private oRollProcess As RollBackProcess
		Private oRollFsSEC As RollBackFsSEC
		Private oRollFile As RollBackFile

		Private ReadOnly Property RollAD As RollBackAD
			Get
				If oRollAD Is Nothing Then
					oRollAD = New RollBackAD(oFormSecond)
				End If
				Return oRollAD
			End Get
		End Property

		Private ReadOnly Property RollAdSEC As RollBackAdSEC
			Get
				If oRollAdSEC Is Nothing Then
					oRollAdSEC = New RollBackAdSEC(oFormSecond)
				End If
				Return oRollAdSEC
			End Get
		End Property

		Private ReadOnly Property RollSam As RollBackSAM
			Get
				If oRollSam Is Nothing Then
					oRollSam = New RollBackSAM(oFormSecond)
				End If
				Return oRollSam
			End Get
		End Property

		Private ReadOnly Property RollService As RollBackService
			Get
				If oRollService Is Nothing Then
					oRollService = New RollBackService(oFormSecond)
				End If
				Return oRollService
			End Get
		End Property

		Private ReadOnly Property RollProcess As RollBackProcess
			Get
				If oRollProcess Is Nothing Then
					oRollProcess = New RollBackProcess(oFormSecond)
				End If
				Return oRollProcess
			End Get
		End Property


		Private ReadOnly Property RollFsSEC As RollBackFsSEC
			Get
				If oRollFsSEC Is Nothing Then
					oRollFsSEC = New RollBackFsSEC(oFormSecond)
				End If
				Return oRollFsSEC
			End Get
		End Property

		Private ReadOnly Property RollFile As RollBackFile
			Get
				If oRollFile Is Nothing Then
					oRollFile = New RollBackFile(oFormSecond)
				End If
				Return oRollFile
			End Get
		End Property
#End Region

#Region "mtd"
		''' <summary>
		''' The order matters: all rollbacks run first, then the reports, and ResetAll runs last, so
		''' it never fires between items.
		''' </summary>
		Private Sub RunCollectedItems()
			If alDeleteADObjectItems Is Nothing Then Exit Sub
			If alDeleteADObjectItems.Count = 0 Then Exit Sub

			RollBackEachItem()
			ReportUnhandledItems()
			AdReset()

		End Sub
		Private Sub RollBackEachItem()
			'starts with the first collected item 
			For Each oRbItem As AddRollBackData In alDeleteADObjectItems
				RollBackItem(oRbItem)
			Next
		End Sub

		''' <summary>
		''' Errors are caught per item, so one failing item does not stop the rest of the loop.
		''' </summary>
		Private Sub RollBackItem(ByVal oRbItem As AddRollBackData)
			Try

				' Each record carries its own language settings, so the switch is repeated for
				' every item before the handlers run.
				SwitchToItemLanguage(oRbItem)

				RunHandlers(oRbItem)

				CheckProfileGroupReset(oRbItem)

			Catch ex As Exception
				Dim Err As New ErrControl(ex)
				Err.FormErCon()
			End Try
		End Sub


		Private Sub SwitchToItemLanguage(ByVal oRbItem As AddRollBackData)
			Helpers.AppHelper.ConvertLanguage(oRbItem)
		End Sub


		''' <summary>
		''' Every record goes to all seven handlers in this fixed order. No event id check is made
		''' here.
		''' </summary>
		Private Sub RunHandlers(ByVal oRbItem As AddRollBackData)

			RollAD.RunItem(oRbItem)
			RollAdSEC.RunItem(oRbItem)
			RollSam.RunItem(oRbItem)
			RollService.RunItem(oRbItem)
			RollProcess.RunItem(oRbItem)
			RollFsSEC.RunItem(oRbItem)
			RollFile.RunItem(oRbItem)

		End Sub

		''' <summary>
		''' Sets the flag only for an AD event other than 1003 whose RollAD.lItem is a group. That
		''' group's AdsPath must also equal the profile group's AdsPath after both are lowercased
		''' with the current culture; for example, paths differing only in case match.
		''' </summary>
		Private Sub CheckProfileGroupReset(ByVal oRbItem As AddRollBackData)
			If bDoAdReset = True Then Exit Sub
			If oRbItem.IsAd = False Then Exit Sub
			If oRbItem.EventId = 1003 Then Exit Sub
			If RollAD.lItem Is Nothing Then Exit Sub
			If RollAD.lItem.IsGroup = False Then Exit Sub
			If Helpers.AppHelper.AppUser.ProfileGroup Is Nothing Then Exit Sub

			If RollAD.lItem.AdsPath.ToLower(CultureInfo.CurrentCulture) <> Helpers.AppHelper.AppUser.ProfileGroup.AdsPath.ToLower(CultureInfo.CurrentCulture) Then Exit Sub

			bDoAdReset = True
		End Sub

		''' <summary>
		''' Runs after every rollback, in the same order, so any IsHandled set by a handler is
		''' already visible.
		''' </summary>
		Private Sub ReportUnhandledItems()
			For Each oRbItem As AddRollBackData In alDeleteADObjectItems
				ReportIfUnhandled(oRbItem)
			Next
		End Sub

		''' <summary>
		''' Exactly one of the two messages is written, because both calls test the same EndsWith
		''' condition with opposite outcomes.
		''' </summary>
		Private Sub ReportIfUnhandled(ByVal oRbItem As AddRollBackData)
			If oRbItem.IsHandled Then Exit Sub

			SetNotSupport(oRbItem)
			SetUnableToSupport(oRbItem)
		End Sub

		Private Sub SetNotSupport(ByVal oRbItem As AddRollBackData)
			If oRbItem.Text.EndsWith(InterfaceStrings.strFrInterfaceActioniscurrentlynotsupported) Then
				Dim tmp As New WriteOutput
				tmp.WriteToOutputBox(StringResources2.OutputPrefix & oRbItem.Text)
			End If
		End Sub

		Private Sub SetUnableToSupport(ByVal oRbItem As AddRollBackData)
			If oRbItem.Text.EndsWith(InterfaceStrings.strFrInterfaceActioniscurrentlynotsupported) Then Exit Sub

			Dim myWriteOutput As New WriteOutput
			' The message is built from the part of Text before the first CommaInRoundbracket
			' separator; a Text without that separator is used whole.
			myWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceRollBackActioniscurrentlynotsupported(Split(oRbItem.Text, Separators.CommaInRoundbracket)(0)))
		End Sub

		''' <summary>
		''' Runs the global reset only if a handled item matched the profile group.
		''' </summary>
		Private Sub AdReset()
			If bDoAdReset = False Then Exit Sub

			Helpers.AppHelper.ResetAll()
		End Sub

#End Region


	End Class
End Namespace

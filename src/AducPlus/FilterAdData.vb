Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
''' <summary>
''' Data for one item, from a search result or an existing list item. Most values are loaded on
''' first read.
''' </summary>
Public Class FilterAdData

#Region "Declare"

	Private SrchRslt As SearchResult
	'------------------------------------
	'Calculations of Effective membership
	'------------------------------------
	Public ArrDateItems As New ArrayList

#End Region

#Region "Object and ItemCollection creation"
	Private boolFillMemberCount As Boolean
	Private pPrivareListViewItem As myListViewItem
	''' <summary>
	''' ListItem of the given instance
	''' </summary>
	''' <value>ListIem of the given instance</value>
	''' <returns>The ListIem of the given instance</returns>
	Public Property lItem() As myListViewItem
		Get
			' Built from the search result on first read. When constructed from a list item, that
			' item is used instead.
			If pPrivareListViewItem Is Nothing Then pPrivareListViewItem = New myListViewItem(SrchRslt)
			Return pPrivareListViewItem
		End Get
		Set(ByVal value As myListViewItem)
			pPrivareListViewItem = value
		End Set
	End Property
	Sub New(ByVal sResult As SearchResult)
		SrchRslt = sResult
	End Sub
	Sub New(ByVal sLitem As myListViewItem)
		' Goes through the property setter, so SrchRslt stays Nothing.
		lItem = sLitem
	End Sub
	''' <summary>
	''' set DCs
	''' </summary>
	Public Sub SetDCs(ByVal sArrServers As ArrayList)
		' Replaces the server list. Without this call, ArrServers falls back to the domain's
		' servers on first read.
		ArrServers = sArrServers
	End Sub
	''' <summary>
	''' clear data
	''' </summary>
	Public Sub Reset()
		'just clear
		ArrDateItems.Clear()
	End Sub
#End Region
#Region " COMMON FUNCTIONS "
	''' <summary>
	''' Calculate the member count
	''' </summary>
	Public Sub SetCount()
		' Reading the property runs the count once; the value itself is not used here.
		Dim count As Integer = MemberCount
	End Sub
#End Region

#Region " Controlling ArrayLists "
	Private pArrAddServers As ArrayList
	''' <summary>
	''' ArrServers
	''' </summary>
	Public Property ArrServers() As ArrayList
		Get
			' Read once and kept, so later changes to the domain list are not seen.
			If pArrAddServers Is Nothing Then pArrAddServers = lItem.AddDomain.arrAddServers
			Return pArrAddServers
		End Get
		Set(ByVal value As ArrayList)
			pArrAddServers = value
		End Set
	End Property
#End Region

	''' <summary>
	''' get the data
	''' </summary>
	Private pDomain As AddDomain
	Public ReadOnly Property Domain() As AddDomain
		Get
			If pDomain Is Nothing Then pDomain = lItem.AddDomain
			Return pDomain
		End Get
	End Property
	''' <summary>
	''' get the data
	''' </summary>
	Private pMembers As String
	Public ReadOnly Property Members() As String
		Get
			' Nothing triggers another load on the next read.
			If pMembers Is Nothing Then pMembers = lItem.GetValue(LocalizedStrings.strFrAdMembers)
			Return pMembers
		End Get
	End Property

	Private pMemberCount As Integer
	Public ReadOnly Property MemberCount() As Integer
		Get
			'calculate the MemberCount
			If Not boolFillMemberCount Then
				' The flag is set before counting, so the count is made once per instance even if
				' Members changes later.
				boolFillMemberCount = True
				' Empty pieces are skipped: pieces "A", "", "B", "" count 2, and an empty Members
				' string counts 0.
				Dim ArrString() As String = Split(Members, Helpers.Delimiters.SettingInstringDelimiter)
				Dim s As String
				For Each s In ArrString
					If s = String.Empty Then Continue For
					pMemberCount += 1
				Next
			End If
			Return pMemberCount
		End Get
	End Property

#Region " LastLogon "
	''' <summary> Lastlogon of the item sets just DATES </summary>
	Public ReadOnly Property TrueLastLogon() As String
		Get
			Return LastLogonData.TrueLastLogon
		End Get
	End Property

	''' <summary> Lastlogon of the item sets just SERVER </summary>
	Public ReadOnly Property LastLogonServer() As String
		Get
			Return LastLogonData.LastLogonServer
		End Get
	End Property

	'get only one LastLogon
	Private ReadOnly Property LastLogonData() As LastLogonData
		Get
			' Every read of TrueLastLogon or LastLogonServer queries the servers again, so reading
			' both costs two rounds.
			Return New LastLogonData(LastLogons, Domain, LocalizedStrings.strFrLastLogon, ArrServers)
		End Get
	End Property
	'To get lastlogon array list
	Private ReadOnly Property LastLogons() As ArrayList
		Get
			'First run getlastlogon failedto get all the servers coz time exeeded for all the servers
			Dim DataItemLastLogon As New GetIdentifier(Me, LocalizedStrings.strFrLastLogon, ArrServers)
			DataItemLastLogon.GetItems()
			' Returns ArrDateItems as left by GetItems, which receives this instance. Nothing here
			' clears the list; only Reset does.
			Return ArrDateItems
		End Get
	End Property
#End Region

#Region " LastLogonTimeStamp "
	''' <summary> LastLogonTimeStamp of the item sets just DATES </summary>
	Public ReadOnly Property TrueLastLogonTimeStamp() As String
		Get
			Return LastLogonTimeStampData.TrueLastLogon
		End Get
	End Property

	''' <summary> LastLogonTimeStamp of the item sets just SERVER </summary>
	Public ReadOnly Property LastLogonTimeStampServer() As String
		Get
			Return LastLogonTimeStampData.LastLogonServer
		End Get
	End Property

	'get only one
	Private ReadOnly Property LastLogonTimeStampData() As LastLogonData
		Get
			' Every read queries the servers again, as for last logon.
			Return New LastLogonData(LastLogonTimeStamps, Domain, LocalizedStrings.strFrLastLogonTimeStamp, ArrServers)
		End Get
	End Property
	'To get logontimestamp array list
	Private ReadOnly Property LastLogonTimeStamps() As ArrayList
		Get
			Dim DataItemLastLogon As New GetIdentifier(Me, LocalizedStrings.strFrLastLogonTimeStamp, ArrServers)
			DataItemLastLogon.GetItems()
			' Returns ArrDateItems as left by GetItems; nothing here clears the list, only Reset
			' does.
			Return ArrDateItems
		End Get
	End Property
#End Region

#Region " LastLogonBoth "
	''' <summary> Both of the item sets just DATES </summary>
	Public ReadOnly Property TrueLastLogonBoth() As String
		Get
			Return LastLogonBothData.TrueLastLogon
		End Get
	End Property

	''' <summary> Both of the item sets just SERVER </summary>
	Public ReadOnly Property LastLogonBothServer() As String
		Get
			Return LastLogonBothData.LastLogonServer
		End Get
	End Property

	'get only one
	Private ReadOnly Property LastLogonBothData() As LastLogonData
		Get
			' The combined list holds both kinds of value, under the both-logons identifier.
			Return New LastLogonData(LastLogonBoth, Domain, LocalizedStrings.strFrBothLogons, ArrServers)
		End Get
	End Property
	'To get both logon array list
	Private ReadOnly Property LastLogonBoth() As ArrayList
		Get
			' Both queries work on this same instance, and ArrDateItems is not cleared between
			' them.
			Dim DataItemLastLogon As New GetIdentifier(Me, LocalizedStrings.strFrLastLogon, ArrServers)
			DataItemLastLogon.GetItems()
			Dim DataItemLoginTime As New GetIdentifier(Me, LocalizedStrings.strFrLastLogonTimeStamp, ArrServers)
			DataItemLoginTime.GetItems()
			Return ArrDateItems
		End Get
	End Property
#End Region

End Class
End Namespace

' Manages local users and groups on a remote computer through WinNT-style DirectoryEntry
' connections. It fills user and group list views, loads attribute and membership grids, creates,
' renames, deletes and edits accounts, and changes group membership. FormRemoteSam keeps an Info
' value built from a form or a ConnChecker. Each operation builds a short-lived WorkingSet from a
' child name and a checker; its properties open the computer root and then the named child lazily,
' on first read. Successful writes commit the entry and then record an AddAdjust in
' ListCaches.Cache2, a Messaging entry, or both. Failures are caught where they happen and shown
' through ErrControl or a message box, so the Boolean functions return False instead of throwing.
Imports System.DirectoryServices
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class FormRemoteSam

	''' <summary>
	''' Instance state shared by the non-shared methods. Info is a Structure, so writes through this
	''' field change it in place. When myInfo is passed to a Shared helper such as AddAtRetrieval or
	''' FindLocalItems, the helper gets a copy, and a connection it opens lazily is not kept here.
	''' </summary>
	Public myInfo As Info
	''' <summary>
	''' Info takes its checker from the form's InheritedItem, so sForm.InheritedItem must already be
	''' set.
	''' </summary>
	Public Sub New(ByVal sForm As FormSecond)
		myInfo = New Info(sForm)
	End Sub
	''' <summary>
	''' Form stays Nothing on this path, so LoadListviewsDirect returns at once. Use it for the
	''' methods that only need the checker and the root connection.
	''' </summary>
	Public Sub New(ByVal sChecker As ConnChecker)
		myInfo = New Info(sChecker)
	End Sub

#Region "Public Structures"
	''' <summary>
	''' Fields under 'Passed' are filled by callers. The properties below are derived lazily from
	''' Checker and cached in their backing fields on first read.
	''' </summary>
	Public Structure Info
		'Passed
		Public Form As FormSecond
		Public LviewUsers As myListView
		Public LviewGroups As myListView
		Public AddMembershipProps As AddMembershipProps
		Public DataGrid1 As myDataGridView
		Public DataGrid2 As myDataGridView
		Public TextBoxText As String

		Public CheckPassword As String
		Public DoAddOrRemove As String
		Public IsChangeOnFirstLogon As Boolean
		'No Comes from form
		Public SourceIsGroup As Boolean
		Public SourceIsUser As Boolean
		Public InheritedItems As ArrayList

		Public Sub New(ByVal sForm As FormSecond)
			Form = sForm
			Checker = Form.InheritedItem.Checker
		End Sub
		Public Sub New(ByVal sChecker As ConnChecker)
			Checker = sChecker
		End Sub
#Region "Security"
		Private myChecker As ConnChecker
		''' <summary>
		''' Every read switches IsIncludeLocal on for the checker it returns, so code that reads the
		''' checker through Info always sees local accounts included. With no checker it returns
		''' Nothing.
		''' </summary>
		Public Property Checker() As ConnChecker
			Get
				If Not myChecker Is Nothing Then
					myChecker.IsIncludeLocal = True
				End If
				Return myChecker
			End Get
			Set(ByVal value As ConnChecker)
				myChecker = value
			End Set
		End Property
		Private myAddDomain As AddDomain
		''' <summary>
		''' Filled from Checker on first read and cached after that. Checker must therefore be set
		''' before the first read.
		''' </summary>
		Public Property AddDomain() As AddDomain
			Get
				If myAddDomain Is Nothing Then
					myAddDomain = Checker.AddDomain
				End If
				Return myAddDomain
			End Get
			Set(ByVal value As AddDomain)
				myAddDomain = value
			End Set
		End Property
		Private myComputer As String
		''' <summary>
		''' Cached on first read. If the checker's computer changes later, the new name is not seen
		''' unless this property is set again.
		''' </summary>
		Public Property Computer() As String
			Get
				If myComputer Is Nothing Then
					myComputer = Checker.Computer
				End If
				Return myComputer
			End Get
			Set(ByVal value As String)
				myComputer = value
			End Set
		End Property
#End Region
		Private myArrItems As ArrayList
		''' <summary>
		''' Each list property returns a new empty ArrayList on first read, so callers can Add
		''' without checking for Nothing.
		''' </summary>
		Public Property ArrItems() As ArrayList
			Get
				If myArrItems Is Nothing Then
					myArrItems = New ArrayList
				End If
				Return myArrItems
			End Get
			Set(ByVal Value As ArrayList)
				myArrItems = Value
			End Set
		End Property
		Private myArrMembers As ArrayList
		Public Property ArrMembers() As ArrayList
			Get
				If myArrMembers Is Nothing Then
					myArrMembers = New ArrayList
				End If
				Return myArrMembers
			End Get
			Set(ByVal Value As ArrayList)
				myArrMembers = Value
			End Set
		End Property
		Private myArrAdd As ArrayList
		Public Property ArrAdd() As ArrayList
			Get
				If myArrAdd Is Nothing Then
					myArrAdd = New ArrayList
				End If
				Return myArrAdd
			End Get
			Set(ByVal Value As ArrayList)
				myArrAdd = Value
			End Set
		End Property
		Private myArrRemove As ArrayList
		Public Property ArrRemove() As ArrayList
			Get
				If myArrRemove Is Nothing Then
					myArrRemove = New ArrayList
				End If
				Return myArrRemove
			End Get
			Set(ByVal Value As ArrayList)
				myArrRemove = Value
			End Set
		End Property
		Private myConnRoot As DirectoryEntry
		''' <summary>
		''' Opens the WinNT root of Computer on first read. ReturnFromRemote returns Nothing on
		''' failure, and because the field stays Nothing the next read tries again.
		''' </summary>
		Public Property ConnRoot() As DirectoryEntry
			Get
				If myConnRoot Is Nothing Then
					myConnRoot = ReturnFromRemote(Computer)
				End If
				Return myConnRoot
			End Get
			Set(ByVal Value As DirectoryEntry)
				myConnRoot = Value
			End Set
		End Property
	End Structure
	''' <summary>
	''' Holds everything one operation needs: target names, grids, list view, property list and
	''' lazily opened connections. Methods pass it ByVal and set PropData or AddMembershipProps on
	''' it before calling the readers and writers below.
	''' </summary>
	Public Structure WorkingSet
		'Passed
		Public PropsLview As myListView
		Public PropData As AddProp
		Public AddMembershipProps As AddMembershipProps
		Public NewLitem As myListViewItem
		Public DataGrid1 As myDataGridView
		Public DataGrid2 As myDataGridView
		Public Password As String
		Public CheckPassword As String
		Public TextBoxText As String
		Public MemberToBeProcessed As String
		Public IsChangeOnFirstLogon As Boolean
		Public DoAddOrRemove As String
		Public IsMemberIsLocal As Boolean
		'No Comes from form
		Public SourceIsGroup As Boolean
		Public SourceIsUser As Boolean
		Public IsToOutputbox As Boolean
		Public InheritedarrLitems As ArrayList

		Public PropsToLoad As ArrayList

		'Constructor
		Public Sub New(ByVal sGrid1 As myDataGridView, ByVal sGrid2 As myDataGridView, _
		ByVal sChildName As String, ByVal sChecker As ConnChecker)
			' ChildName and Checker are assigned before NewLitem is built, so the new item is
			' created after both are in place.
			DataGrid1 = sGrid1
			DataGrid2 = sGrid2
			ChildName = sChildName
			Checker = sChecker
			NewLitem = New myListViewItem(Me)
			NewLitem.Checker = Checker
		End Sub
		Public Sub New(ByVal sChildName As String, ByVal sChecker As ConnChecker)
			ChildName = sChildName
			Checker = sChecker
			NewLitem = New myListViewItem(Me)
			NewLitem.Checker = Checker
		End Sub
		''' <summary>
		''' Takes an entry that is already open, so the child is not looked up by name. ChildName is
		''' then taken from the list item built from that entry.
		''' </summary>
		Public Sub New(ByVal sConnChild As DirectoryEntry, ByVal sChecker As ConnChecker)
			ConnChild = sConnChild
			Checker = sChecker
			NewLitem = New myListViewItem(Me)
			ChildName = NewLitem.Text
			NewLitem.Checker = Checker
		End Sub
		''' <summary>
		''' Supplying ConnRoot reuses a root the caller already has open instead of opening one from
		''' ConString.
		''' </summary>
		Public Sub New(ByVal sConnRoot As DirectoryEntry, ByVal sChildName As String, ByVal sChecker As ConnChecker)
			ConnRoot = sConnRoot
			ChildName = sChildName
			Checker = sChecker
			NewLitem = New myListViewItem(Me)
			NewLitem.Checker = Checker
		End Sub

		'Data
		Private myChildName As String
		''' <summary>
		''' The setter keeps only the element after the first NameSeparator. For example, "PC1"
		''' &amp; NameSeparator &amp; "user1" is stored as "user1", and any text after a second
		''' separator is dropped. The value must not be Nothing.
		''' </summary>
		Public Property ChildName() As String
			Get
				Return myChildName
			End Get
			Set(ByVal Value As String)
				If Value.Contains(Separators.NameSeparator) Then
					Dim arrName() As String = Split(Value, Separators.NameSeparator)
					Value = arrName(1)
				End If
				myChildName = Value
			End Set
		End Property
		'Security
		Private myChecker As ConnChecker
		Public Property Checker() As ConnChecker
			Get
				If Not myChecker Is Nothing Then
					myChecker.IsIncludeLocal = True
				End If
				Return myChecker
			End Get
			Set(ByVal value As ConnChecker)
				myChecker = value
			End Set
		End Property
		Private myAddDomain As AddDomain
		Public Property AddDomain() As AddDomain
			Get
				If myAddDomain Is Nothing Then
					myAddDomain = Checker.AddDomain
				End If
				Return myAddDomain
			End Get
			Set(ByVal value As AddDomain)
				myAddDomain = value
			End Set
		End Property
		Private myComputer As String
		Public Property Computer() As String
			Get
				If myComputer Is Nothing Then
					myComputer = Checker.Computer
				End If
				Return myComputer
			End Get
			Set(ByVal value As String)
				myComputer = value
			End Set
		End Property

		Private myConString As String
		''' <summary>
		''' Taken from the checker on first read. It supplies the text between WinNTPrefix and
		''' ComputerClassSuffix when ConnRoot is opened.
		''' </summary>
		Public Property ConString() As String
			Get
				If myConString Is Nothing Then
					myConString = Checker.ConString
				End If
				Return myConString
			End Get
			Set(ByVal Value As String)
				myConString = Value
			End Set
		End Property
		'Connections
		Private myConnRoot As DirectoryEntry
		''' <summary>
		''' Unlike Info.ConnRoot, which builds its path from Computer, this root is built from
		''' ConString.
		''' </summary>
		Public Property ConnRoot() As DirectoryEntry
			Get
				If myConnRoot Is Nothing Then
					myConnRoot = ReturnFromRemote(ConString)
				End If
				Return myConnRoot
			End Get
			Set(ByVal Value As DirectoryEntry)
				myConnRoot = Value
			End Set
		End Property
		Private myConnChild As DirectoryEntry
		''' <summary>
		''' Found by ChildName under ConnRoot on first read. If the lookup fails it stays Nothing,
		''' and later member calls on it throw inside the caller's Try block.
		''' </summary>
		Public Property ConnChild() As DirectoryEntry
			Get
				If myConnChild Is Nothing Then
					myConnChild = ReturnchildFromRemote(ChildName, ConnRoot)
				End If
				Return myConnChild
			End Get
			Set(ByVal Value As DirectoryEntry)
				myConnChild = Value
			End Set
		End Property

		'Arrays
		Private myArrProps As ArrayList
		''' <summary>
		''' Filled from ArrSamFilterToLoad on first read.
		''' </summary>
		Public Property ArrProps() As ArrayList
			Get
				If myArrProps Is Nothing Then
					myArrProps = ArrSamFilterToLoad()
				End If
				Return myArrProps
			End Get
			Set(ByVal Value As ArrayList)
				myArrProps = Value
			End Set
		End Property
		Private myArrItems As ArrayList
		Public Property ArrItems() As ArrayList
			Get
				If myArrItems Is Nothing Then
					myArrItems = New ArrayList
				End If
				Return myArrItems
			End Get
			Set(ByVal Value As ArrayList)
				myArrItems = Value
			End Set
		End Property
		Private myArrMembers As ArrayList
		Public Property ArrMembers() As ArrayList
			Get
				If myArrMembers Is Nothing Then
					myArrMembers = New ArrayList
				End If
				Return myArrMembers
			End Get
			Set(ByVal Value As ArrayList)
				myArrMembers = Value
			End Set
		End Property
		Private myArrAdd As ArrayList
		Public Property ArrAdd() As ArrayList
			Get
				If myArrAdd Is Nothing Then
					myArrAdd = New ArrayList
				End If
				Return myArrAdd
			End Get
			Set(ByVal Value As ArrayList)
				myArrAdd = Value
			End Set
		End Property
		Private myArrRemove As ArrayList
		Public Property ArrRemove() As ArrayList
			Get
				If myArrRemove Is Nothing Then
					myArrRemove = New ArrayList
				End If
				Return myArrRemove
			End Get
			Set(ByVal Value As ArrayList)
				myArrRemove = Value
			End Set
		End Property

	End Structure

#End Region

#Region "Fill listviews with remote items"
	''' <summary>
	''' Load sam listviews on form
	''' </summary>
	Sub LoadToForm()
		' Unlike LoadRemoteToForm, this does not check for a domain controller and does not show
		' the form.
		LoadListviewsDirect()
	End Sub
	''' <summary>
	''' Load sam listviews on form installing the regestry data from remote computer
	''' </summary>
	Sub LoadRemoteToForm()
		'If the computer is a domain controller then return
		If ExitOnLocalComputer(myInfo.Form, myInfo.Form.InheritedItem) Then Return
		' Reached only when the checker is not a domain controller. Otherwise ExitOnLocalComputer
		' has already shown a message, closed the form and returned True.
		LoadListviewsDirect()
		' Runs after the list views are filled, so the status label is built from the loaded users
		' list.
		Helpers.GridHelpers.ToolStrip(myInfo.Form.myListView1, myInfo.Form.myToolStripStatusLabel1)
		myInfo.Form.Show()
	End Sub

	''' <summary>
	''' Load grids
	''' </summary>
	Public Sub LoadGrids(ByVal sGrid1 As myDataGridView, ByVal sGrid2 As myDataGridView, ByVal sInheritedItem As myListViewItem)
		' The grids are bound to the inherited item's name and checker. Grid1 receives the
		' writable attribute list for its category, and grid2 receives the read list.
		Dim ws As New WorkingSet(sGrid1, sGrid2, sInheritedItem.Text, sInheritedItem.Checker)

		'Load attributes in grid
		LoadAtts(ws, sGrid1)
		'Load members in grid
		LoadMems(ws, sGrid2)
	End Sub
	''' <summary>
	''' Clears the rows and reloads them, so calling it again does not duplicate rows.
	''' </summary>
	Private Shared Sub LoadAtts(ByVal ws As WorkingSet, ByVal sGrid As myDataGridView)
		sGrid.Rows.Clear()
		LoadGrid(ws, sGrid, ArrSamAttsWrite(sGrid.ObjCategory))
	End Sub
	''' <summary>
	''' Same as LoadAtts, but uses the read attribute list for the grid's category.
	''' </summary>
	Private Shared Sub LoadMems(ByVal ws As WorkingSet, ByVal sGrid As myDataGridView)
		sGrid.Rows.Clear()
		LoadGrid(ws, sGrid, ArrSamAttsRead(sGrid.ObjCategory))
	End Sub
#End Region

#Region "Main functions"
	''' <summary>
	''' Add membership values to listview
	''' </summary>
	''' <param name="slItem"></param>
	Public Sub MembersAddItems(ByVal slItem As myListViewItem, ByVal sListView As myListView, ByVal strPropName As String)
		' PropsToLoad comes from the list view's columns, so each added item gets one value per
		' column. LoadProp chooses Members or MemberOf, and GetToArray returns one membership
		' record per related object.
		Try
			'Load Membership props and loop
			'Get
			Dim ws As New WorkingSet(slItem.Text, myInfo.Checker)
			ws.PropsLview = sListView
			ws.PropsToLoad = ReturnPropsToLoad(sListView)
			ws.PropData = LoadProp(strPropName)
			ws.ArrMembers = NoStrict.GetToArray(ws.AddDomain, _
			ws.Computer, ws.ConnChild, ws.PropData)
			' The loop variable is a field of ws, so each pass stores the current record in ws
			' before AddToListview reads its Sid.
			For Each ws.AddMembershipProps In ws.ArrMembers
				AddToListview(sListView.Form, ws, sListView)
			Next
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Sub
	''' <summary>
	''' Add membership values to arraylist
	''' </summary>
	''' <param name="slItem"></param>
	Public Function MembersRetItems(ByVal slItem As myListViewItem, ByVal strIdentifier As String) As ArrayList
		' Builds the same membership list as MembersAddItems but returns the items instead of
		' adding them to a view. strIdentifier is used directly as the property. On error it
		' returns whatever was collected so far, possibly an empty list.
		Dim arrItems As New ArrayList
		Try
			'Load Membership props and loop
			Dim ws As New WorkingSet(slItem.Text, myInfo.Checker)
			ws.PropData = New AddProp(strIdentifier)
			ws.ArrMembers = NoStrict.GetToArray(ws.AddDomain, _
			ws.Computer, ws.ConnChild, ws.PropData)
			For Each ws.AddMembershipProps In ws.ArrMembers
				' The form that owns slItem's list view must be a FormSecond, or the CType cast
				' throws and the handler below reports it.
				arrItems.Add(AddToArray(CType(slItem.ListView.FindForm, FormSecond), ws))
			Next
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return arrItems
	End Function
	''' <summary>
	''' Compares strPropName with the Members property name without regard to case. Any other input,
	''' even an unrelated name, gives MemberOf.
	''' </summary>
	Private Shared Function LoadProp(ByVal strPropName As String) As AddProp
		Dim ad As New AddProp(LocalizedStrings.strFrSamMembers)
		If ad.PropName.ToLower(CultureInfo.CurrentCulture) = strPropName.ToLower(CultureInfo.CurrentCulture) Then
			Return New AddProp(LocalizedStrings.strFrSamMembers)
		Else
			Return New AddProp(LocalizedStrings.strFrSamMemberOf)
		End If
	End Function
	''' <summary>
	''' It translated the membership value to string
	''' </summary>
	''' <param name="slItem"></param>
	Public Function MembershipToString(ByVal slItem As myListViewItem, ByVal strPropName As String) As String
		' Resolves the property from its name and returns its full value as text. Returns an empty
		' string when anything fails.
		Dim strValue As String = String.Empty
		Try
			Dim ws As New WorkingSet(slItem.Text, myInfo.Checker)
			ws.PropData = New AddProp(strPropName).FromPropName
			strValue = GetFullValue(ws)
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return strValue
	End Function
#Region "Add / Remove"
	''' <summary>
	''' Add to listview
	''' </summary>
	''' <param name="sChildName"></param>
	Public Sub AddToListview(ByVal sChildName As String)
		' Nothing to do until LoadUsersAndGroups or LoadOtherListviews has assigned the views.
		If myInfo.LviewUsers Is Nothing AndAlso _
		myInfo.LviewGroups Is Nothing Then Return
		Dim ws As New WorkingSet(sChildName, myInfo.Checker)

		' The new item's own type chooses the target view. An object that is neither a local user
		' nor a local group is ignored.
		If ws.NewLitem.IsLocalUser Then
			'If new item already exists
			If myInfo.LviewUsers.Contains(sChildName) Then Return
			' The duplicate check by name above runs before any property is read from the remote
			' object.
			ws.PropsLview = myInfo.LviewUsers
			ws.PropsToLoad = ReturnPropsToLoad(myInfo.LviewUsers)

			'create litem
			ws.NewLitem = AddToNewlitem(ws)

			'add new item
			myInfo.LviewUsers.Items.Add(ws.NewLitem)

		ElseIf ws.NewLitem.IsLocalGroup Then
			'If new item already exists
			If myInfo.LviewGroups.Contains(sChildName) Then Return
			ws.PropsLview = myInfo.LviewGroups
			ws.PropsToLoad = ReturnPropsToLoad(myInfo.LviewGroups)

			'create litem
			ws.NewLitem = AddToNewlitem(ws)

			'add new item
			myInfo.LviewGroups.Items.Add(ws.NewLitem)
		End If
	End Sub
#End Region
#End Region

#Region "Regenerate items"
	''' <summary>
	''' Both regenerators run for every item. Each returns early for the wrong kind, so exactly one
	''' rebuilds a given item. Here ws is a list item, not a WorkingSet.
	''' </summary>
	Public Sub RegenerateItems(ByVal sListView As myListView)
		For Each ws As myListViewItem In sListView.Items
			RegenerateLocalItem(ws, sListView)
			RegenerateAdItem(ws, sListView)
		Next
	End Sub
	''' <summary>
	''' Rebuilds the non-default columns of a local item from the directory.
	''' </summary>
	Public Sub RegenerateLocalItem(ByVal slItem As myListViewItem, ByVal sListView As myListView)
		Try
			'If it does not local then return
			If Not slItem.IsLocal Then Return
			' Passing myInfo.ConnRoot reuses one open root for every item instead of reopening it.
			Dim ws As New WorkingSet(myInfo.ConnRoot, slItem.Text, myInfo.Checker)

			'Remove all columns but the default ones
			ws.NewLitem = slItem
			ws.PropsLview = sListView
			ws.PropsToLoad = ReturnPropsToLoad(sListView)

			' Counts down from the last subitem to DefaultColumnCount so each removal leaves the
			' lower indexes unchanged. With 6 subitems and 2 default columns, indexes 5, 4, 3 and
			' 2 are removed. When there are no extra subitems the loop does not run.
			For i As Integer = ws.NewLitem.SubItems.Count - 1 To sListView.DefaultColumnCount Step -1
				ws.NewLitem.SubItems.RemoveAt(i)
			Next

			'create litem
			AddToNewlitem(ws)
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Sub
	''' <summary>
	''' Rebuilds the non-default columns of a directory (non-local) item.
	''' </summary>
	Public Sub RegenerateAdItem(ByVal slItem As myListViewItem, ByVal sListView As myListView)
		Try
			'If it does not ad then return
			If slItem.IsLocal Then Return
			' No checker or child is set here, because AddToNewlitemAdProps reads through an
			' ADEntry built from the item's AdsPath, not through the WorkingSet's connections.
			Dim ws As New WorkingSet

			'Remove all columns but the default ones
			ws.NewLitem = slItem
			ws.PropsLview = sListView
			ws.PropsToLoad = ReturnPropsToLoad(sListView)

			For i As Integer = ws.NewLitem.SubItems.Count - 1 To sListView.DefaultColumnCount Step -1
				ws.NewLitem.SubItems.RemoveAt(i)
			Next

			'create litem
			AddToNewlitemAdProps(ws)
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Sub
#End Region

#Region "Return values from ad"
	''' <summary>
	''' Returns litem by substring
	''' </summary>
	Public Function GetItem(ByVal sData As AddRollBackData) As myListViewItem
		' Scans the root's children of the two account classes that users and groups are created
		' with. It matches the name without regard to case and returns a stripped clone of the
		' first match, or Nothing when none matches or the scan fails.
		Dim sLitem As myListViewItem = Nothing
		Try
			For Each oChild As DirectoryEntry In myInfo.ConnRoot.Children
				If oChild.SchemaClassName.ToLower(CultureInfo.CurrentCulture) = StringTableTwo.Message02 Or oChild.SchemaClassName.ToLower(CultureInfo.CurrentCulture) = StringTableTwo.Message03 Then
					If oChild.Name.ToLower(CultureInfo.CurrentCulture) = sData.Name.ToLower(CultureInfo.CurrentCulture) Then
						Dim ws As New WorkingSet(oChild, myInfo.Checker)
						sLitem = ws.NewLitem.CloneAndStrip
						Exit For
					End If
				End If
			Next
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return sLitem
	End Function
	''' <summary>
	''' Returns litem by substring
	''' </summary>
	Public Function GetItem(ByVal strSid As String) As myListViewItem
		' Matches by the text form of each child's objectSid. The comparison is exact and
		' case-sensitive, unlike CheckExists. If reading one child's SID throws, the outer handler
		' ends the whole scan.
		Dim sLitem As myListViewItem = Nothing
		Try
			For Each oChild As DirectoryEntry In myInfo.ConnRoot.Children
				If oChild.SchemaClassName.ToLower(CultureInfo.CurrentCulture) = StringTableTwo.Message02 Or oChild.SchemaClassName.ToLower(CultureInfo.CurrentCulture) = StringTableTwo.Message03 Then
					Dim strValue As String = GetSid(CType(oChild.InvokeGet(New AddProp(LocalizedStrings.strFrObjectSID).PropName), Byte()))
					If strValue = strSid Then
						Dim ws As New WorkingSet(oChild, myInfo.Checker)
						sLitem = ws.NewLitem.CloneAndStrip
						Exit For
					End If
				End If
			Next
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return sLitem
	End Function
#End Region

#Region "Modify properties"
	''' <summary>
	''' Modify Attribute
	''' </summary>
	''' <param name="slItem">current litem</param>
	''' <param name="sPropData">properties of the change</param>
	''' <param name="strNewValue">change</param>
	''' <returns>true on success</returns>
	Public Function ChangeAttribute(ByVal slItem As myListViewItem, ByVal sPropData As AddProp, _
	ByVal strOldValue As String, ByVal strNewValue As String) As Boolean
		' A grid showing the EmptyValueText placeholder is written as an empty string. The
		' function returns True only when DoChangeAttribute succeeds and falls through to False
		' otherwise. It uses the item's own checker, not myInfo's.
		Try
			If strNewValue = Labels.EmptyValueText Then strNewValue = String.Empty
			Dim ws As New WorkingSet(slItem.Text, slItem.Checker)
			ws.PropData = sPropData
			ws.PropData.OldValue = strOldValue
			ws.PropData.NewValue = strNewValue
			If DoChangeAttribute(ws) Then
				Return True
			End If
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Function
	''' <summary>
	''' Enable account
	''' </summary>
	''' <param name="strNewValue"></param>
	Public Function ChangeEnaDis(ByVal slItem As myListViewItem, ByVal strNewValue As String) As Boolean
		' The text in strNewValue is written to the disabled property as is by
		' WorkDoChangeAccountIsDisable.
		Try
			Dim ws As New WorkingSet(slItem.Text, slItem.Checker)
			ws.PropData = New AddProp(LocalizedStrings.strFrSamAccountisdisabled)
			ws.PropData.NewValue = strNewValue
			If WorkDoChangeAccountIsDisable(ws) Then
				Return True
			End If
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Function
	''' <summary>
	''' Enable password change on next logon
	''' </summary>
	''' <param name="strNewValue">is enable or not</param>
	Public Function ChangePasswordOnNextLogon(ByVal slItem As myListViewItem, ByVal strNewValue As String) As Boolean
		' strNewValue must be text that CBool accepts, such as "True" or "False". It is stored as
		' 1 or 0.
		Try
			Dim ws As New WorkingSet(slItem.Text, slItem.Checker)
			ws.PropData = New AddProp(LocalizedStrings.strFrSamUserMustchangepasswordatnextlogon)
			ws.PropData.NewValue = strNewValue
			If WorkDoChangePasswordOnNextLogon(ws) Then
				Return True
			End If
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Function
	''' <summary>
	''' Rename object
	''' </summary>
	''' <param name="strNewValue">new name</param>
	Public Function ChangeRename(ByVal slItem As myListViewItem, ByVal strNewValue As String) As Boolean
		' The new name goes through DoChangeRename, which commits the rename and records both the
		' old and the new name.
		Try
			Dim ws As New WorkingSet(slItem.Text, slItem.Checker)
			ws.PropData = New AddProp(LocalizedStrings.strFrSamName)
			ws.PropData.NewValue = strNewValue
			If DoChangeRename(ws) Then
				Return True
			End If
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Function
	''' <summary>
	''' Change password
	''' </summary>
	Public Function ChangePassword(ByVal slItem As myListViewItem, ByVal strPassword As String, _
	ByVal strCheckPassword As String) As Boolean
		' DoChangePassword catches its own exceptions and returns False, so this handler only
		' receives failures raised while the WorkingSet is being built.
		Try
			'Set charactist
			Dim ws As New WorkingSet(slItem.Text, slItem.Checker)
			ws.Password = strPassword
			ws.CheckPassword = strCheckPassword
			If DoChangePassword(ws) Then
				Return True
			End If
		Catch ex As Exception
			' The exception message is lowercased before the search, so the PasswordDoesNotMeet
			' text matches only if it is itself lowercase.
			If ex.Message.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.PasswordDoesNotMeet) Then
				Dim ob As New MessageAsker(Nothing)
				ob.AskMessageBox(InterfaceStrings.strFrInterfaceThepassworddoesnotmeetthepasswordpolicyrequirements, InterfaceStrings2.strFrInterfaceInformation)
			Else
				Dim MyEr As New ErrControl(ex)
				MyEr.FormErCon()
			End If
		End Try
	End Function
	''' <summary>
	''' Membership modify
	''' </summary>
	''' <param name="sListView">received listview</param>
	Public Function ChangeMembership(ByVal sListView As myListView, ByVal strPropName As String) As Boolean
		' The new value is the list view's current contents, joined by LoadMembership. When
		' WorkDoChangeMemberOf reports that nothing changed, the view is cleared and reloaded from
		' the directory so it shows the real membership, and the function returns False.
		Try
			Dim ws As New WorkingSet(sListView.Form.InheritedItem.Text, sListView.Form.InheritedItem.Checker)
			ws.PropData = New AddProp(strPropName).FromPropName
			ws.PropData.NewValue = LoadMembership(sListView)
			If WorkDoChangeMemberOf(ws) Then
				Return True
			Else
				sListView.Items.Clear()
				MembersAddItems(sListView.Form.InheritedItem, sListView, strPropName)
			End If
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Function
	''' <summary>
	''' Deletes a local user or group and records the deletion in Cache2.
	''' </summary>
	Public Function ChangeDelete(ByVal slItem As myListViewItem) As Boolean
		Try
			Dim ws As New WorkingSet(slItem.Text, slItem.Checker)
			' Reading ws.ConnChild looks up the child before Children.Remove runs. A missing
			' object therefore fails here, before anything is recorded.
			ws.ConnRoot.Children.Remove(ws.ConnChild)
			Dim sAddAdjust As New AddAdjust(New AddProp, ws.ChildName, ws.Computer)
			sAddAdjust.IsDeleted = True
			sAddAdjust.SID = ws.NewLitem.SID
			ListCaches.Cache2.Add(sAddAdjust)
			'If enabled undo and redo then
			If slItem.IsLocalUser Then
				Dim Os As New Messaging(ws.Computer, ws.ChildName, _
				StringTableTwo.Message02, String.Empty, String.Empty, StringTableOne.Text48, ws.AddDomain.DnsDomain)
				Os.DoAddMessage()
			ElseIf slItem.IsLocalGroup Then
				Dim Os As New Messaging(ws.Computer, ws.ChildName, _
				StringTableTwo.Message03, String.Empty, String.Empty, StringTableOne.Text48, ws.AddDomain.DnsDomain)
				Os.DoAddMessage()
			End If
			Return True
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Function
#End Region

#Region "Find users on remote computer"
	''' <summary>
	''' Find users on remote computer
	''' name as parameter
	''' </summary>
	Public Function FindLocalItems(ByVal sListViewToAddTo As myListView, ByVal strName As String) As ArrayList
		' The Shared overload receives a copy of myInfo, so a root it opens is not stored back
		' into myInfo.
		Return FindLocalItems(myInfo, sListViewToAddTo, strName)
	End Function
	''' <summary>
	''' Check existence
	''' </summary>
	Public Function CheckExists(ByVal strSID As String) As Boolean
		Try
			' All children are checked regardless of class. A child whose SID cannot be read is
			' skipped, and the function returns False, the Boolean default, when nothing matches.
			For Each oChild As DirectoryEntry In myInfo.ConnRoot.Children
				Try
					Dim strValue As String = GetSid(CType(oChild.InvokeGet(New AddProp(LocalizedStrings.strFrObjectSID).PropName), Byte()))
					' SIDs are compared here without regard to case.
					If strValue.ToLower(CultureInfo.CurrentCulture) = strSID.ToLower(CultureInfo.CurrentCulture) Then
						Return True
					End If
				Catch
				End Try
			Next
		Catch ex As Exception
		End Try
	End Function
#End Region

#Region "Close and dispose"
	''' <summary>
	''' Instance wrapper around the Shared DoCloseConn.
	''' </summary>
	Public Sub DoCloseConnFromRemote(ByVal sConn As DirectoryEntry)
		DoCloseConn(sConn)
	End Sub
#End Region

#Region "Private subs functions"
	''' <summary>
	''' Returns without loading when there is no form or when the form type is IsScanLocal. Exactly
	''' one of LoadUsersAndGroups and LoadOtherListviews assigns the two views, depending on
	''' IsRemoteUsersAndGroups, and LoadItemsToListviews needs both views assigned. CurSet(True) is
	''' called before loading and CurSet(False) after.
	''' </summary>
	Public Sub LoadListviewsDirect()
		If myInfo.Form Is Nothing Then Return
		If myInfo.Form.FormType.IsScanLocal Then Return
		myInfo.Form.CurSet(True)
		LoadUsersAndGroups()
		LoadOtherListviews()
		LoadItemsToListviews()
		myInfo.Form.CurSet(False)
	End Sub
	''' <summary>
	''' Skips LoadUsersAndGroups, so for a remote users-and-groups form the views must already be
	''' assigned.
	''' </summary>
	Public Sub LoadListviews()
		LoadOtherListviews()
		LoadItemsToListviews()
	End Sub
	''' <summary>
	''' Clears the form's two list views and points Info at them, so loaded items appear on the
	''' form.
	''' </summary>
	Public Sub LoadUsersAndGroups()
		If Not myInfo.Form.FormType.IsRemoteUsersAndGroups Then Return
		'Table users
		myInfo.Form.myListView1.Items.Clear()
		'Table groups
		myInfo.Form.myListView2.Items.Clear()
		myInfo.LviewUsers = myInfo.Form.myListView1
		myInfo.LviewGroups = myInfo.Form.myListView2
	End Sub
	''' <summary>
	''' Builds two detached views with a single name column. PropsRetrievalStart = 1 makes
	''' AddToNewlitem skip column 0, because the name is already the item text. Both views are
	''' registered in ListCaches.Cache5.
	''' </summary>
	Public Sub LoadOtherListviews()
		'if Controls has my listviews, the others are already loaded
		'so they do not need to load
		If myInfo.Form.FormType.IsRemoteUsersAndGroups Then Return

		'Table users
		myInfo.LviewUsers = New myListView
		myInfo.LviewUsers.Form = myInfo.Form
		myInfo.LviewUsers.Columns.Add(New myListViewColumnHeader(New AddProp(LocalizedStrings.strFrSamName)))
		myInfo.LviewUsers.PropsRetrievalStart = 1
		ListCaches.Cache5.Add(myInfo.LviewUsers)

		'Table groups
		myInfo.LviewGroups = New myListView
		myInfo.LviewGroups.Form = myInfo.Form
		myInfo.LviewGroups.Columns.Add(New myListViewColumnHeader(New AddProp(LocalizedStrings.strFrSamName)))
		myInfo.LviewGroups.PropsRetrievalStart = 1
		ListCaches.Cache5.Add(myInfo.LviewGroups)
	End Sub
	Public Sub LoadItemsToListviews()
		' Reading myInfo.ConnRoot opens the root on first use. Class names are lowercased before
		' the comparison, so only children of the user and group classes are added.
		For Each oChildObj As DirectoryEntry In myInfo.ConnRoot.Children
			Dim strClassName As String = oChildObj.SchemaClassName.ToLower(CultureInfo.CurrentCulture)
			If strClassName = StringTableTwo.Message02 Or strClassName = StringTableTwo.Message03 Then
				AddAtRetrieval(myInfo, oChildObj, strClassName)
			End If
		Next
	End Sub
	''' <summary>
	''' Create from Grid
	''' </summary>
	Public Function CreateFromGrid(ByVal sDataGrid1 As myDataGridView, _
	ByVal sDataGrid2 As myDataGridView) As Boolean
		'----
		'Security
		'----
		'If no samname
		If ExitOnEmpty(sDataGrid1.GetValue(LocalizedStrings.strFrSamName), LocalizedStrings.strFrSamName, False) Then
		ElseIf ExitOnStringContainIllegalCharacters(sDataGrid1.GetValue(LocalizedStrings.strFrSamName)) Then
		ElseIf ExitOnPassword(sDataGrid1.ObjCategory, sDataGrid1.GetValue(LocalizedStrings.strFrPassword), _
		sDataGrid1.GetValue(LocalizedStrings.strFrReEnterPassword), False) Then
		Else
			'Collect object name
			Dim strChildName As String = sDataGrid1.GetValue(LocalizedStrings.strFrSamName)
			'If the object already exists then return
			If ExitOnAlreadyExists(myInfo.ConnRoot, strChildName, False) Then Return Nothing
			'Create user
			If Not CreateUserOrGroup(myInfo, sDataGrid1, strChildName) Then Return Nothing
			'Create group
			If Not CreateLocalUserOrGroupIfNotExists(myInfo, sDataGrid1, strChildName) Then Return Nothing
			'WorkingSet
			Dim ws As New WorkingSet(sDataGrid1, sDataGrid2, strChildName, myInfo.Checker)
			' Reached only after every check passed, the name was free and the create helper for
			' the grid's category succeeded. When a validation check fires, its ElseIf body is
			' empty and the function returns False. The early Return Nothing exits also yield
			' False. CreateByloading runs first: it stamps the grids, makes the new item the
			' form's inherited item and sets the name row's cached value.
			CreateByloading(ws)
			' Writes every row whose value differs from its cached value. The password rows were
			' removed just before, so the password is not applied a second time. The name row
			' already matches its cached value, so no rename is triggered.
			SetRows(ws)
			' Reloads grid2 from the newly created object.
			LoadMems(ws, sDataGrid2)
			' Unlike AddToListview(String), this adds the item without a duplicate check.
			CreateForListview(ws)
			' Records the creation in Cache2 only after the grids and the list view have been
			' updated.
			DoAddAdjust(ws)
			Return True
		End If
	End Function

	''' <summary>
	''' Returns True without doing anything unless the grid's category is the user category. This
	''' lets the user and group creators be called one after the other, with only the matching one
	''' acting. On failure it returns False.
	''' </summary>
	Private Function CreateUserOrGroup(ByVal sInfo As Info, ByVal sGrid1 As myDataGridView, ByVal strChildName As String) As Boolean
		Try
			'If it is not a user then return
			If sGrid1.ObjCategory <> StringTableTwo.Message63 Then Return True
			'create user
			Dim appNew As DirectoryEntry = sInfo.ConnRoot.Children.Add(strChildName, StringTableTwo.Message02)
			' The password method named by the Password property is invoked on the new entry
			' before CommitChanges writes it.
			appNew.Invoke(New AddProp(LocalizedStrings.strFrPassword).PropName, sGrid1.GetValue(LocalizedStrings.strFrPassword))
			appNew.CommitChanges()
			Dim os As New Messaging(String.Empty, strChildName, _
			sInfo.Computer, String.Empty, String.Empty, StringTableOne.Text49, sInfo.AddDomain.DnsDomain)
			os.DoAddMessage()
			Return True
		Catch ex As Exception
			' The password-policy message box is owned by sInfo.Form. Any other error goes to
			' ErrControl.
			If ex.Message.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.PasswordDoesNotMeet) Then
				Dim ob As New MessageAsker(sInfo.Form)
				ob.AskMessageBox(InterfaceStrings.strFrInterfaceThepassworddoesnotmeetthepasswordpolicyrequirements, InterfaceStrings2.strFrInterfaceInformation)
			Else
				Dim MyEr As New ErrControl(ex)
				MyEr.FormErCon()
			End If
		End Try
	End Function
	''' <summary>
	''' Group counterpart of CreateUserOrGroup. It acts only for the group category, does not set a
	''' password and returns False on failure.
	''' </summary>
	Private Function CreateLocalUserOrGroupIfNotExists(ByVal sInfo As Info, ByVal sGrid1 As myDataGridView, ByVal strChildName As String) As Boolean
		Try
			'If it is not group then return
			If sGrid1.ObjCategory <> StringTableTwo.Message64 Then Return True
			'Create group
			Dim appNew As DirectoryEntry = sInfo.ConnRoot.Children.Add(strChildName, StringTableTwo.Message03)
			appNew.CommitChanges()
			Dim os As New Messaging(String.Empty, strChildName, _
			sInfo.Computer, String.Empty, String.Empty, StringTableOne.Text49, sInfo.AddDomain.DnsDomain)
			os.DoAddMessage()
			Return True
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Function

	''' <summary>
	''' Stamps both grids with the new object's name, SID and cached name. It then makes the new
	''' item the form's inherited item, so later edits on the form target the new object.
	''' </summary>
	Private Shared Sub CreateByloading(ByVal ws As WorkingSet)
		ws.DataGrid1.Text = ws.ChildName
		ws.DataGrid2.Text = ws.ChildName
		ws.DataGrid1.CachedValue = ws.ChildName
		ws.DataGrid2.CachedValue = ws.ChildName
		ws.DataGrid1.SID = ws.NewLitem.SID
		ws.DataGrid2.SID = ws.NewLitem.SID
		' Built as the computer name, NameSeparator, then the object name, for example "PC1" &
		' NameSeparator & "user1".
		ws.DataGrid1.AdsPath = ws.Computer & Separators.NameSeparator & ws.ChildName
		ws.DataGrid1.Form.InheritedItem = ws.NewLitem
		'Update loaded object type value
		ws.DataGrid1.SetCachedValue(LocalizedStrings.strFrSamName)
		'Remove password rows
		ws.DataGrid1.RemoveRow(LocalizedStrings.strFrPassword)
		ws.DataGrid1.RemoveRow(LocalizedStrings.strFrReEnterPassword)
	End Sub
	''' <summary>
	''' Adds the new object to the view that matches its type, with one subitem per column from
	''' PropsRetrievalStart onward.
	''' </summary>
	Private Sub CreateForListview(ByVal ws As WorkingSet)
		'create new litem
		If ws.NewLitem.IsLocalUser Then
			ws.PropsLview = myInfo.LviewUsers
			ws.PropsToLoad = ReturnPropsToLoad(myInfo.LviewUsers)
			ws.NewLitem = AddToNewlitem(ws)
			myInfo.LviewUsers.Items.Add(ws.NewLitem)
		ElseIf ws.NewLitem.IsLocalGroup Then
			ws.PropsLview = myInfo.LviewGroups
			ws.PropsToLoad = ReturnPropsToLoad(myInfo.LviewGroups)
			ws.NewLitem = AddToNewlitem(ws)
			myInfo.LviewGroups.Items.Add(ws.NewLitem)
		End If
	End Sub
	''' <summary>
	''' Records the creation with the new object's name and SID so cached views can pick it up.
	''' </summary>
	Private Shared Sub DoAddAdjust(ByVal ws As WorkingSet)
		Dim sAddAdjust As New AddAdjust(New AddProp, ws.ChildName, ws.Computer)
		sAddAdjust.IsCreated = True
		sAddAdjust.Name = ws.ChildName
		sAddAdjust.SID = ws.NewLitem.SID
		ListCaches.Cache2.Add(sAddAdjust)
	End Sub
#Region "------ Load litem"
	''' <summary>
	''' Public entry point that builds a WorkingSet bound to the named object and applies the grid's
	''' changed values.
	''' </summary>
	Public Sub SetRows(ByVal sDataGrid1 As myDataGridView, ByVal sDataGrid2 As myDataGridView, ByVal strChildName As String)
		Dim ws As New WorkingSet(sDataGrid1, sDataGrid2, strChildName, myInfo.Checker)
		SetRows(ws)
	End Sub
	''' <summary>
	''' Uses two passes so the name row is applied last. Every other row is written while the object
	''' still has its old name, because ws.ChildName is not updated after a rename. Finish.DoFinish
	''' runs in Finally, even when a pass throws.
	''' </summary>
	Private Shared Sub SetRows(ByVal ws As WorkingSet)
		Try
			'Data
			For Each sRow As myDataGridViewRow In ws.DataGrid1.Rows
				If sRow.PropData.Identifier <> LocalizedStrings.strFrSamName Then
					SetRowData(sRow, ws)
				End If
			Next
			'Samname at the end because of the renaming
			For Each sRow As myDataGridViewRow In ws.DataGrid1.Rows
				If sRow.PropData.Identifier = LocalizedStrings.strFrSamName Then
					SetRowData(sRow, ws)
				End If
			Next
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		Finally
			Dim MyFin As New Finish
			MyFin.DoFinish()
		End Try
	End Sub
	''' <summary>
	''' Compares the edited cell with the row's cached value and writes only when they differ. For
	''' example, a cached "x" and a typed "y" cause a write: on success the row's text and cached
	''' value become "y", and on failure the cell is set back to "x".
	''' </summary>
	Private Shared Sub SetRowData(ByVal slRow As myDataGridViewRow, ByVal ws As WorkingSet)
		Try
			'Initializations
			Dim strNewvalue As String = String.Empty
			' Starts False and is set once by DoChangeAttribute. It tells DoChangeComponents and
			' ResetTextValues which of them should act.
			Dim DoChangeModel As Boolean
			If Not slRow.Cells.Item(1).Value Is Nothing Then
				strNewvalue = slRow.Cells.Item(1).Value.ToString
			End If
			'If True and empty create false
			If slRow.PropData.Type = TypeCode.Boolean AndAlso _
			slRow.CachedValue = String.Empty Then
				' A Boolean row with an empty cached value gets ConfigTextSeven as its baseline.
				' The comparison below then sees a change only when the new value differs from
				' that baseline.
				slRow.CachedValue = ConfigTexts.ConfigTextSeven
			End If
			'Exit if there is no change
			If slRow.CachedValue = strNewvalue Then Return
			'Work...
			ws.PropData = slRow.PropData
			ws.PropData.NewValue = strNewvalue
			ws.PropData.OldValue = slRow.CachedValue
			'---------
			'Second part
			'----------
			DoChangeModel = DoChangeAttribute(ws)
			' Exactly one of DoChangeComponents and ResetTextValues acts, depending on
			' DoChangeModel: success keeps the new value, and failure restores the cached one.
			DoChangeComponents(slRow, DoChangeModel)
			ResetTextValues(slRow, DoChangeModel)
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Sub
	''' <summary>
	''' Accepts the written value as the row's new text and cached value.
	''' </summary>
	Private Shared Sub DoChangeComponents(ByVal slRow As myDataGridViewRow, ByVal DoChangeModel As Boolean)
		If Not DoChangeModel Then Return
		slRow.Text = slRow.PropData.NewValue
		slRow.CachedValue = slRow.PropData.NewValue
	End Sub
	''' <summary>
	''' Puts the cached value back into the row's text and into the cell after a failed write.
	''' </summary>
	Private Shared Sub ResetTextValues(ByVal slRow As myDataGridViewRow, ByVal DoChangeModel As Boolean)
		If DoChangeModel Then Return
		slRow.Text = slRow.CachedValue
		slRow.Cells.Item(1).Value = slRow.CachedValue
	End Sub
#End Region
#End Region

#Region "Shared functions"
	''' <summary>
	''' Returns False when the name is not local to the root's computer or the lookup fails.
	''' Children.Find throws for a missing object, and the empty handler turns that into False.
	''' Returns True only when the object is found.
	''' </summary>
	Public Shared Function CheckObjectExists(ByVal sConnRoot As DirectoryEntry, _
	ByVal strNameToCheck As String, ByVal strObjectType As String) As Boolean
		Try
			'Security
			If ExitOnIsNotLocal(strNameToCheck, sConnRoot.Name) Then Exit Function
			'Connection
			Dim sConnChildToCheck As DirectoryEntry = sConnRoot.Children.Find(RetSamname(strNameToCheck), strObjectType)
			If sConnChildToCheck Is Nothing Then Exit Function
			Return True
		Catch ex As Exception
		End Try
	End Function
	''' <summary>
	''' Converts the binary SID, starting at offset 0, to its text form. Returns Nothing after
	''' reporting the error when the bytes cannot be parsed.
	''' </summary>
	Public Shared Function GetSid(ByVal sSID As Byte()) As String
		Dim strSid As String = Nothing
		Try
			'It returns the format S-1-5-21-...
			Dim oSid As New Security.Principal.SecurityIdentifier(sSID, 0)
			strSid = oSid.ToString
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return strSid
	End Function
	''' <summary>
	''' Turns a WinNT path into a qualified name. A path under this domain and computer, or one
	''' starting with the workgroup prefix, gives the computer name, NameSeparator and the name.
	''' Otherwise the third PathSeparator-delimited element of the path is compared with the stored
	''' domains, and a match gives that element, NameSeparator and the name. If none of these
	''' applies, strName is returned unchanged.
	''' </summary>
	Public Shared Function GetDomainAndUser(ByVal sAddDomain As AddDomain, _
	ByVal strComputer As String, ByVal strWinNTpath As String, ByVal strName As String) As String
		Dim strDomainAndUser As String = strName
		Try
			'Check value with the domain of the object
			If strWinNTpath.ToLower(CultureInfo.CurrentCulture) _
			.StartsWith(StringResources2.WinNTPrefix _
			.ToLower(CultureInfo.CurrentCulture) & sAddDomain.DomainName _
			.ToLower(CultureInfo.CurrentCulture) & Separators.PathSeparator & strComputer.ToLower(CultureInfo.CurrentCulture) & Separators.PathSeparator) Then
				strDomainAndUser = strComputer & Separators.NameSeparator & strName
				Return strDomainAndUser
			End If
			'Check value with the local computer
			If strWinNTpath _
			.ToLower(CultureInfo.CurrentCulture) _
			.StartsWith(StringResources2.WinNTWorkgroupPrefix _
			.ToLower(CultureInfo.CurrentCulture)) Then
				strDomainAndUser = strComputer & Separators.NameSeparator & strName
				Return strDomainAndUser
			End If
			'Check value with list of stored domains
			Dim arrSlash As String() = Split(strWinNTpath, Separators.PathSeparator)
			For Each oDomain As AddDomain In Helpers.AppHelper.ArrDomains
				If arrSlash(2).ToString.ToLower(CultureInfo.CurrentCulture) = oDomain.DomainName.ToLower(CultureInfo.CurrentCulture) Then
					strDomainAndUser = arrSlash(2) & Separators.NameSeparator & strName
					Exit For
				End If
			Next
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return strDomainAndUser
	End Function
	''' <summary>
	''' The path is WinNTPrefix, then the computer text, then ComputerClassSuffix. Creating a
	''' DirectoryEntry does not bind it, so a bad computer name usually fails later, on first use.
	''' </summary>
	Private Shared Function ReturnFromRemote(ByVal sComputer As String) As DirectoryEntry
		'On error should return it as nothing
		Dim rConnRoot As DirectoryEntry = Nothing
		Try
			rConnRoot = New DirectoryEntry(StringResources2.WinNTPrefix & sComputer & StringResources2.ComputerClassSuffix)
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return rConnRoot
	End Function
	''' <summary>
	''' Children.Find throws when the child is missing. The error is reported and Nothing is
	''' returned.
	''' </summary>
	Private Shared Function ReturnchildFromRemote(ByVal sChildName As String, ByVal sConnRoot As DirectoryEntry) As DirectoryEntry
		'On error should return it as nothing
		Dim rConnchild As DirectoryEntry = Nothing
		Try
			rConnchild = sConnRoot.Children.Find(sChildName)
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return rConnchild
	End Function
	''' <summary>
	''' Keeps column order, so property i belongs to column i. AddToNewlitem and
	''' AddToNewlitemAdProps rely on this when they insert each subitem at its property's index.
	''' </summary>
	Private Shared Function ReturnPropsToLoad(ByVal sListview As myListView) As ArrayList
		Dim arrPropsToLoad As New ArrayList
		For Each sCol As myListViewColumnHeader In sListview.Columns
			arrPropsToLoad.Add(sCol.PropData)
		Next
		Return arrPropsToLoad
	End Function
	''' <summary>
	''' Identifiers are checked before types, so password, name, flag and membership properties get
	''' their own writers. The re-enter row returns True without writing, because it is consumed by
	''' the password branch. A property whose type is not String, Boolean or DateTime falls through
	''' and returns False.
	''' </summary>
	Private Shared Function DoChangeAttribute(ByVal ws As WorkingSet) As Boolean
		Try
			'Variables
			Dim strIdentifier As String = ws.PropData.Identifier
			Dim propType As TypeCode = ws.PropData.Type
			'Work...
			If strIdentifier = LocalizedStrings.strFrReEnterPassword Then
				Return True
			ElseIf strIdentifier = LocalizedStrings.strFrPassword Then
				ws.Password = ws.PropData.NewValue
				' When the caller gave no confirmation, it is read from the re-enter row of grid1,
				' if a grid is present.
				If ws.CheckPassword Is Nothing AndAlso Not ws.DataGrid1 Is Nothing Then
					ws.CheckPassword = ws.DataGrid1.GetValue(LocalizedStrings.strFrReEnterPassword)
				End If
				Return DoChangePassword(ws)
			ElseIf strIdentifier = LocalizedStrings.strFrSamName Then
				Return DoChangeRename(ws)
			ElseIf strIdentifier = LocalizedStrings.strFrSamUserMustchangepasswordatnextlogon Then
				Return WorkDoChangePasswordOnNextLogon(ws)
			ElseIf strIdentifier = LocalizedStrings.strFrSamAccountisdisabled Then
				Return WorkDoChangeAccountIsDisable(ws)
			ElseIf strIdentifier = LocalizedStrings.strFrSamMembers Or strIdentifier = LocalizedStrings.strFrSamMemberOf Then
				Return WorkDoChangeMemberOf(ws)
			ElseIf propType = TypeCode.String Then
				Return DoChangeWorkCommon(ws)
			ElseIf propType = TypeCode.Boolean Then
				Return DoChangeWorkCommon(ws)
			ElseIf propType = TypeCode.DateTime Then
				Return DoChangeWorkCommon(ws)
			End If
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Function
	''' <summary>
	''' Renames the child and commits. The AddAdjust keeps the old ChildName and sets Newname, so
	''' cached items can be matched by their old name and SID.
	''' </summary>
	Private Shared Function DoChangeRename(ByVal ws As WorkingSet) As Boolean
		Try
			'Set charactistics
			ws.ConnChild.Rename(ws.PropData.NewValue)
			ws.ConnChild.CommitChanges()
			Dim sAddAdjust As New AddAdjust(ws.PropData, ws.ChildName, ws.Computer)
			sAddAdjust.IsRenamed = True
			sAddAdjust.SID = ws.NewLitem.SID
			sAddAdjust.Newname = ws.PropData.NewValue
			ListCaches.Cache2.Add(sAddAdjust)
			'If enabled undo and redo then
			Dim aData As New AddProp(LocalizedStrings.strFrSamName)
			Dim os As New Messaging(aData.Identifier, ws.ChildName, ws.ChildName, ws.PropData.NewValue, ws.Computer, StringTableOne.Text50, ws.AddDomain.DnsDomain)
			os.DoAddMessage()
			Return True
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Function
	''' <summary>
	''' Maps the Boolean to 1 or 0 before writing. The message records the negation of the new value
	''' as the old value, so "True" is logged as a change from False to True.
	''' </summary>
	Private Shared Function WorkDoChangePasswordOnNextLogon(ByVal ws As WorkingSet) As Boolean
		Try
			Dim boolValue As Boolean = CBool(ws.PropData.NewValue)
			Dim intTopassword As Integer = 0
			If boolValue = True Then intTopassword = 1
			ws.ConnChild.InvokeSet(ws.PropData.PropName, intTopassword)
			ws.ConnChild.CommitChanges()

			'Add adjust
			Dim sAddAdjust As New AddAdjust(ws.PropData, ws.ChildName, ws.Computer)
			sAddAdjust.IsAttribute = True
			sAddAdjust.SID = ws.NewLitem.SID
			ListCaches.Cache2.Add(sAddAdjust)

			'If enabled undo and redo then
			Dim os As New Messaging(LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon, _
			ws.ChildName, (Not boolValue).ToString, ws.PropData.NewValue, ws.Computer, StringTableOne.Text24, ws.AddDomain.DnsDomain)
			os.DoAddMessage()
			Return True
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Function
	''' <summary>
	''' Writes the new value text as is. A password-policy error message triggers the
	''' password-policy box, and any other error goes to ErrControl.
	''' </summary>
	Private Shared Function WorkDoChangeAccountIsDisable(ByVal ws As WorkingSet) As Boolean
		Try
			ws.ConnChild.InvokeSet(ws.PropData.PropName, ws.PropData.NewValue)
			ws.ConnChild.CommitChanges()
			'Add adjust
			Dim sAddAdjust As New AddAdjust(ws.PropData, ws.ChildName, ws.Computer)
			sAddAdjust.IsEnaDis = True
			sAddAdjust.SID = ws.NewLitem.SID
			ListCaches.Cache2.Add(sAddAdjust)
			'If enabled undo and redo then
			Dim os As New Messaging(ws.Computer, ws.ChildName, String.Empty, _
			ws.PropData.NewValue, String.Empty, StringTableOne.Text25, ws.AddDomain.DnsDomain)
			os.DoAddMessage()
			Return True
		Catch ex As Exception
			If ex.Message.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.PasswordDoesNotMeet) Then
				Dim ob As New MessageAsker(Nothing)
				ob.AskMessageBox(InterfaceStrings.strFrInterfaceThepassworddoesnotmeetthepasswordpolicyrequirements, InterfaceStrings2.strFrInterfaceInformation)
			Else
				Dim MyEr As New ErrControl(ex)
				MyEr.FormErCon()
			End If
		End Try
	End Function
	''' <summary>
	''' ExitOnPassword checks the password and its confirmation first, and a rejected pair returns
	''' False without contacting the server. Secure authentication is set on the child before the
	''' password method is invoked. Errors that mention either password-policy text go to
	''' PasswordRequirementsFailure.
	''' </summary>
	Private Shared Function DoChangePassword(ByVal ws As WorkingSet) As Boolean
		Try
			'Security
			If ExitOnPassword(ws.Password, ws.CheckPassword, ws.IsToOutputbox) Then Return False
			'Set charactistics
			ws.ConnChild.AuthenticationType = AuthenticationTypes.Secure
			ws.ConnChild.Invoke(New AddProp(LocalizedStrings.strFrPassword).PropName, ws.Password)
			ws.ConnChild.CommitChanges()
			'If enabled undo and redo then
			Dim os As New Messaging(ws.Computer, ws.ChildName, String.Empty, _
			String.Empty, String.Empty, StringTableOne.Text26, ws.AddDomain.DnsDomain)
			os.DoAddMessage()
			Return True
		Catch ex As Exception
			If ex.Message.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.PasswordDoesNotMeet) _
			Or ex.Message.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.PasswordPolicy) Then
				PasswordRequirementsFailure(ws.IsToOutputbox)
			Else
				Dim MyEr As New ErrControl(ex)
				MyEr.FormErCon()
			End If
		End Try
	End Function
	''' <summary>
	''' Generic writer for String, Boolean and DateTime properties. It sets the value, commits, then
	''' records the change and a message with both the old and the new value.
	''' </summary>
	Private Shared Function DoChangeWorkCommon(ByVal ws As WorkingSet) As Boolean
		Try
			'Set charactist
			ws.ConnChild.InvokeSet(ws.PropData.PropName, ws.PropData.NewValue)
			'Set
			ws.ConnChild.CommitChanges()
			Dim sAddAdjust As New AddAdjust(ws.PropData, ws.ChildName, ws.Computer)
			sAddAdjust.IsAttribute = True
			sAddAdjust.SID = ws.NewLitem.SID
			ListCaches.Cache2.Add(sAddAdjust)
			'If enabled undo and redo then
			Dim os As New Messaging(ws.PropData.Identifier, ws.ChildName, ws.PropData.OldValue, ws.PropData.NewValue, _
			ws.Computer, StringTableOne.Text24, ws.AddDomain.DnsDomain)
			os.DoAddMessage()
			Return True
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Function
	''' <summary>
	''' Computes the difference between current and requested membership and applies it one member
	''' at a time. Both sides are normalized by RetValue first. For example, current {a, b} and
	''' requested {b, c} add c and remove a. For Members the listed names are members of this group;
	''' for MemberOf this object is the member and each listed name is a group.
	''' </summary>
	Private Shared Function WorkDoChangeMemberOf(ByVal ws As WorkingSet) As Boolean
		Try
			Dim isDoneAdjust As Boolean
			Dim sAddAdjust As AddAdjust
			'get old value
			Dim strOldValue As String = RetValue(ws, NoStrict.GetArrayToString(ws.AddDomain, ws.Computer, ws.ConnChild, ws.PropData))
			'Retrieve new value
			Dim strNewValue As String = RetValue(ws, ws.PropData.NewValue)
			'Add to Add and Remove array
			ws.ArrAdd = CheckToArr(ws, strNewValue, strOldValue)
			ws.ArrRemove = CheckToArr(ws, strOldValue, strNewValue)
			'Execute functions
			If ws.ArrAdd.Count > 0 Then
				' Additions pass StringTableOne.Text30 as the method name invoked on the group,
				' and removals below pass Text54.
				For Each strMember As String In ws.ArrAdd
					If ws.PropData.Identifier = LocalizedStrings.strFrSamMembers Then
						If WorkChangeMemberOf(ws, strMember, ws.ChildName, StringTableOne.Text30) Then
							isDoneAdjust = True
						End If
					Else
						If WorkChangeMemberOf(ws, ws.ChildName, strMember, StringTableOne.Text30) Then
							isDoneAdjust = True
						End If
					End If
				Next
			End If
			If ws.ArrRemove.Count > 0 Then
				For Each strMember As String In ws.ArrRemove
					If ws.PropData.Identifier = LocalizedStrings.strFrSamMembers Then
						If WorkChangeMemberOf(ws, strMember, ws.ChildName, StringTableOne.Text54) Then
							isDoneAdjust = True
						End If
					Else
						If WorkChangeMemberOf(ws, ws.ChildName, strMember, StringTableOne.Text54) Then
							isDoneAdjust = True
						End If
					End If
				Next
			End If
			' Returns False when no single add or remove succeeded, including when both lists were
			' empty. ChangeMembership then reloads the view.
			If Not isDoneAdjust Then Return False
			'Add to the adjust list
			sAddAdjust = New AddAdjust(ws.PropData, ws.ChildName, ws.Computer)
			sAddAdjust.IsAttribute = True
			' The recorded new value is read back from the directory after the changes, so members
			' that failed are not listed.
			sAddAdjust.PropData.NewValue = GetFullValue(ws)
			sAddAdjust.SID = ws.NewLitem.SID
			ListCaches.Cache2.Add(sAddAdjust)
			If ws.PropData.Identifier = LocalizedStrings.strFrSamMembers Then
				Dim os As New Messaging(LocalizedStrings.strFrAdMembers, ws.ChildName, strOldValue, _
				sAddAdjust.PropData.NewValue, ws.Computer, StringTableOne.Text24, ws.AddDomain.DnsDomain)
				os.DoAddMessage()
			ElseIf ws.PropData.Identifier = LocalizedStrings.strFrSamMemberOf Then
				Dim os As New Messaging(LocalizedStrings.strFrAdMemberOf, ws.ChildName, strOldValue, _
				sAddAdjust.PropData.NewValue, ws.Computer, StringTableOne.Text24, ws.AddDomain.DnsDomain)
				os.DoAddMessage()
			End If
			Return True
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Function

	''' <summary>
	''' Converts the listview items to a delimited string
	''' </summary>
	''' <returns>listview to string</returns>
	Private Shared Function LoadMembership(ByVal sListView As myListView) As String
		' Joins the view's items into one delimited string. Local items give their AdsPath,
		' unknown items and items of the Message07 category give their text, and any other item
		' gives its domain name, NameSeparator and sAMAccountName read from the directory. Each
		' entry is prefixed with the delimiter, and the first delimiter is removed at the end. An
		' empty view gives an empty string.
		Dim strValue As String = String.Empty
		Try
			For Each ws As myListViewItem In sListView.Items
				If ws.IsLocal Then
					strValue &= Helpers.Delimiters.SettingInstringDelimiter & ws.AdsPath
				ElseIf ws.IsUnknown Then
					strValue &= Helpers.Delimiters.SettingInstringDelimiter & ws.Text
				ElseIf ws.ObjCategory = StringTableTwo.Message07 Then 'if is known sid then samname is already included
					strValue &= Helpers.Delimiters.SettingInstringDelimiter & ws.Text
				Else
					strValue &= Helpers.Delimiters.SettingInstringDelimiter & _
					ws.AddDomain.DomainName & Separators.NameSeparator & _
					New ADEntry(ws.AdsPath).RetAttrToString(LocalizedStrings.strFrSamAccountName)
				End If
			Next
			strValue = Replace(strValue, Helpers.Delimiters.SettingInstringDelimiter, String.Empty, 1, 1)
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return strValue
	End Function
	''' <summary>
	''' Returns the entries of strmembers that are missing from strOldmembers, skipping empty
	''' entries. Despite their names, arrOldmembers holds strmembers and arrmembers holds
	''' strOldmembers. Both strings are lowercased first, so matching ignores case and the returned
	''' entries are lowercase.
	''' </summary>
	Private Shared Function CheckToArr(ByVal ws As WorkingSet, ByVal strmembers As String, ByVal strOldmembers As String) As ArrayList
		Dim arr As New ArrayList
		Try
			Dim arrmembers() As String = Split(strOldmembers.ToLower(CultureInfo.CurrentCulture), Helpers.Delimiters.SettingInstringDelimiter)
			Dim arrOldmembers() As String = Split(strmembers.ToLower(CultureInfo.CurrentCulture), Helpers.Delimiters.SettingInstringDelimiter)
			For intOld As Integer = 0 To arrOldmembers.Length - 1
				Dim bolExists As Boolean = False
				Dim oldmember As String = arrOldmembers(intOld)
				For int As Integer = 0 To arrmembers.Length - 1
					Dim member As String = arrmembers(int)
					If oldmember.ToLower(CultureInfo.CurrentCulture) = member.ToLower(CultureInfo.CurrentCulture) Then
						bolExists = True
						Exit For
					End If
				Next
				If bolExists = False AndAlso oldmember <> String.Empty Then
					arr.Add(oldmember)
				End If
			Next
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return arr
	End Function
	''' <summary>
	''' Function that adds or removes to membership
	''' </summary>
	Private Shared Function WorkChangeMemberOf(ByVal ws As WorkingSet, ByVal strChildName As String, ByVal strParentName As String, ByVal DoMembership As String) As Boolean
		Try
			'If the parent is the object then nothing will change
			If ExitOnIsDomainAccount(strParentName, ws.Computer, ws.IsToOutputbox) Then Exit Function
			'Security
			If ExitOnDoesNotExist(ws.ConnRoot, strParentName, ws.IsToOutputbox) Then Exit Function
			'Connection
			Dim sGroup As DirectoryEntry = ws.ConnRoot.Children.Find(RetSamname(strParentName), StringTableTwo.Message03)
			Dim strProp As String = ReturnFullpath(ws, strChildName)
			'Security
			If ExitOnSameName(strChildName, strProp, sGroup.Path, ws.IsToOutputbox) Then Exit Function
			sGroup.Invoke(DoMembership, strProp)
			sGroup.CommitChanges()
			If ws.PropData.Identifier = LocalizedStrings.strFrSamMembers Then
				AddMessageMemberof(ws, strChildName)
			Else
				AddMessageMemberof(ws, strParentName)
			End If
			Return True
		Catch
			SamMembershipGeneralFailure(DoMembership, strChildName, strParentName, ws.IsToOutputbox)
		End Try
	End Function
	''' <summary>
	''' Refreshes the cached membership of the object on the other side of the change. The object
	''' itself and non-local names are skipped. The other object's reversed property is reread and
	''' stored in an AddAdjust under its own name and SID.
	''' </summary>
	Private Shared Sub AddMessageMemberof(ByVal ws As WorkingSet, ByVal strChildName As String)
		'If the member is the object itself then return
		If ws.ChildName.ToLower(CultureInfo.CurrentCulture) _
		= RetSamname(strChildName).ToLower(CultureInfo.CurrentCulture) Then Exit Sub
		'Do not process objects that are not local
		If ExitOnIsNotLocal(strChildName, ws.Computer) Then Exit Sub
		Dim ws2 As New WorkingSet(strChildName, ws.Checker)
		ws2.PropData = ReversePropDataMember(ws.PropData)
		Dim sAddAdjust As New AddAdjust(ws2.PropData, RetSamname(strChildName), ws.Computer)
		sAddAdjust.IsAttribute = True
		sAddAdjust.PropData.NewValue = GetFullValue(ws2)
		sAddAdjust.SID = ws2.NewLitem.SID
		ListCaches.Cache2.Add(sAddAdjust)
	End Sub
	''' <summary>
	''' Swaps Members and MemberOf. Any identifier other than Members gives Members.
	''' </summary>
	Private Shared Function ReversePropDataMember(ByVal sPropData As AddProp) As AddProp
		If sPropData.Identifier = LocalizedStrings.strFrSamMembers Then
			Return New AddProp(LocalizedStrings.strFrSamMemberOf)
		Else
			Return New AddProp(LocalizedStrings.strFrSamMembers)
		End If
	End Function
	''' <summary>
	''' Find local users and groups whose name contains the given text
	''' </summary>
	Private Shared Function FindLocalItems(ByVal sInfo As Info, ByVal sListViewToAddTo As myListView, ByVal strName As String) As ArrayList
		'Processed items collector
		Dim arrLitems As New ArrayList
		Try
			For Each oChild As DirectoryEntry In sInfo.ConnRoot.Children
				If oChild.SchemaClassName.ToLower(CultureInfo.CurrentCulture) = StringTableTwo.Message02 Or _
				oChild.SchemaClassName.ToLower(CultureInfo.CurrentCulture) = StringTableTwo.Message03 Then
					If oChild.Name.ToLower(CultureInfo.CurrentCulture).Contains(strName.ToLower(CultureInfo.CurrentCulture)) Then
						Dim sws As New WorkingSet(oChild, sInfo.Checker)
						sws.PropsLview = sListViewToAddTo
						sws.PropsToLoad = ReturnPropsToLoad(sListViewToAddTo)
						sws.NewLitem = AddToNewlitem(sws)
						arrLitems.Add(sws.NewLitem)
					End If
				End If
			Next
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return arrLitems
	End Function
	''' <summary>
	''' A bare name with no NameSeparator is qualified with the lowercased computer name. For
	''' example, "user1" becomes "pc1" &amp; NameSeparator &amp; "user1". A name qualified by
	''' something other than the computer is resolved by Naming to its domain plus sAMAccountName.
	''' Empty text and names already qualified with the computer are returned unchanged.
	''' </summary>
	Private Shared Function ValueFix(ByVal ws As WorkingSet, ByVal strScannedValue As String) As String
		Try
			If Not strScannedValue = String.Empty Then
				If Not strScannedValue.ToLower(CultureInfo.CurrentCulture).StartsWith(ws.Computer.ToLower(CultureInfo.CurrentCulture) & Separators.NameSeparator) _
				AndAlso Not strScannedValue.Contains(Separators.NameSeparator) Then
					strScannedValue = ws.Computer.ToLower(CultureInfo.CurrentCulture) & Separators.NameSeparator & strScannedValue
				ElseIf Not strScannedValue.ToLower(CultureInfo.CurrentCulture).StartsWith(ws.Computer.ToLower(CultureInfo.CurrentCulture)) _
				AndAlso strScannedValue.Contains(Separators.NameSeparator) Then
					Dim sResolve As New Naming(strScannedValue, True, ws.IsToOutputbox)
					strScannedValue = sResolve.ReturnDomainNamePlusSamAccountName()
				End If
			End If
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return strScannedValue
	End Function
	''' <summary>
	''' Load items to grid collected in array
	''' </summary>
	Private Shared Sub LoadGrid(ByVal ws As WorkingSet, ByVal sGrid As myDataGridView, ByVal sArr As ArrayList)
		' Adds nothing for a missing or empty list.
		If sArr Is Nothing Then Exit Sub
		If sArr.Count = 0 Then Exit Sub
		' The loop variable is ws.PropData, so each pass sets the property that GetFullValue reads
		' for that row.
		For Each ws.PropData In sArr
			sGrid.Rows.Add(New myDataGridViewRow(sGrid, GetFullValue(ws), ws.PropData))
		Next
	End Sub
	''' <summary>
	''' Only local items get values. For each property from PropsRetrievalStart up to the last
	''' index, a subitem is inserted at that same index. With 4 columns and a start of 1, subitems
	''' are inserted at 1, 2 and 3. Non-local items are returned unchanged. If an insert throws, the
	''' subitems already inserted are kept.
	''' </summary>
	Private Shared Function AddToNewlitem(ByVal ws As WorkingSet) As myListViewItem
		Try
			'If Localuser or LocalGroup
			If ws.NewLitem.IsLocal Then
				For int As Integer = ws.PropsLview.PropsRetrievalStart To ws.PropsToLoad.Count - 1
					ws.PropData = CType(ws.PropsToLoad.Item(int), AddProp)
					ws.NewLitem.SubItems.Insert(int, New mySubItem(GetFullValue(ws), ws.PropData))
				Next
			End If
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return ws.NewLitem
	End Function
	''' <summary>
	''' Only directory items get values here: local, known-SID and unknown items are skipped. The
	''' SAM membership properties are swapped for their directory counterparts before reading. The
	''' ADEntry connection is closed after the loop.
	''' </summary>
	Private Shared Sub AddToNewlitemAdProps(ByVal ws As WorkingSet)
		Try
			'Criteria... --> blocker
			If ws.NewLitem.IsLocal Then Exit Sub
			If ws.NewLitem.IsKnownSid Then Exit Sub
			If ws.NewLitem.IsUnknown Then Exit Sub

			Dim sAdsEntry As New ADEntry(ws.NewLitem.AdsPath, True)
			For int As Integer = ws.PropsLview.PropsRetrievalStart To ws.PropsToLoad.Count - 1
				ws.PropData = CType(ws.PropsToLoad.Item(int), AddProp)
				If ws.PropData.Identifier = LocalizedStrings.strFrSamMembers Then
					ws.PropData = New AddProp(LocalizedStrings.strFrAdMembers)
				End If
				If ws.PropData.Identifier = LocalizedStrings.strFrSamMemberOf Then
					ws.PropData = New AddProp(LocalizedStrings.strFrAdMemberOf)
				End If
				ws.NewLitem.SubItems.Insert(int, New mySubItem(sAdsEntry.RetAttrToString(ws.PropData.Identifier), ws.PropData))
			Next
			sAdsEntry.DoCloseConn()
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Sub
	''' <summary>
	''' The users view's columns define the properties loaded for both users and groups. The
	''' object's class then decides which view receives the item.
	''' </summary>
	Private Shared Sub AddAtRetrieval(ByVal sInfo As Info, ByVal sDirEnt As DirectoryEntry, ByVal strObjCategory As String)
		Try
			Dim sWorkingSet As New WorkingSet(sDirEnt, sInfo.Checker)
			sWorkingSet.PropsLview = sInfo.LviewUsers
			sWorkingSet.PropsToLoad = ReturnPropsToLoad(sInfo.LviewUsers)
			sWorkingSet.NewLitem = AddToNewlitem(sWorkingSet)
			If strObjCategory = StringTableTwo.Message02 Then
				sInfo.LviewUsers.Items.Add(sWorkingSet.NewLitem)
			ElseIf strObjCategory = StringTableTwo.Message03 Then
				sInfo.LviewGroups.Items.Add(sWorkingSet.NewLitem)
			End If
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
	End Sub
	''' <summary>
	''' Resolves the related object by SID through GetLitem.DoGet. Of the two fillers, only the one
	''' that matches the item's kind adds values, because each checks IsLocal.
	''' </summary>
	Private Shared Sub AddToListview(ByVal sForm As FormSecond, ByVal ws As WorkingSet, ByVal sListView As myListView)
		'Get
		ws.NewLitem = GetLitem.DoGet(sForm, ws.AddMembershipProps.Sid)
		'Add...
		ws.NewLitem = AddToNewlitem(ws)
		AddToNewlitemAdProps(ws)
		'Add
		sListView.Items.Add(ws.NewLitem)
	End Sub
	''' <summary>
	''' Returns the resolved item without loading any column values.
	''' </summary>
	Private Shared Function AddToArray(ByVal sForm As FormSecond, ByVal ws As WorkingSet) As myListViewItem
		'Get
		Return GetLitem.DoGet(sForm, ws.AddMembershipProps.Sid)
	End Function
	''' <summary>
	''' Reads one property as display text. Password rows are never read back and stay empty. The
	''' canonical name is the computer, PathSeparator and the name. Type comes from the item kind.
	''' The must-change flag maps ZeroText and OneText to False and True. Memberships are joined by
	''' NoStrict. Any exception yields an empty string with no report.
	''' </summary>
	Private Shared Function GetFullValue(ByVal ws As WorkingSet) As String
		Dim strValue As String = String.Empty
		Try
			'Variables
			Dim strIdentifier As String = ws.PropData.Identifier
			Dim propType As TypeCode = ws.PropData.Type
			If strIdentifier = LocalizedStrings.strFrPassword Or strIdentifier = LocalizedStrings.strFrReEnterPassword Then
				strValue = String.Empty
			ElseIf strIdentifier = LocalizedStrings.strFrCanonicalName Then
				strValue = ws.Computer & Separators.PathSeparator & ws.ConnChild.InvokeGet( _
				New AddProp(LocalizedStrings.strFrSamName).PropName).ToString
			ElseIf strIdentifier = LocalizedStrings.strFrObjectSID Then
				strValue = GetSid(CType(ws.ConnChild.InvokeGet(ws.PropData.PropName), Byte()))
			ElseIf strIdentifier = LocalizedStrings.strFrType Then
				If ws.NewLitem.IsLocalUser Then
					strValue = PopularObjectTypes.strFrPopularObjTypeLocalUser
				Else
					strValue = PopularObjectTypes.strFrPopularObjTypeLocalGroup
				End If
			ElseIf strIdentifier = LocalizedStrings.strFrSamUserMustchangepasswordatnextlogon Then
				Dim strIschangeOnNextLogon As String = RetString(ws.PropData, ws.ConnChild)
				' Only ZeroText and OneText are mapped, to False and True. Any other stored text
				' gives an empty value.
				If strIschangeOnNextLogon = StringResources2.ZeroText Then
					strValue = False.ToString
				ElseIf strIschangeOnNextLogon = StringResources2.OneText Then
					strValue = True.ToString
				End If
			ElseIf strIdentifier = LocalizedStrings.strFrSamMembers Then
				strValue = NoStrict.GetArrayToString(ws.AddDomain, ws.Computer, ws.ConnChild, ws.PropData)
			ElseIf strIdentifier = LocalizedStrings.strFrSamMemberOf Then
				strValue = NoStrict.GetArrayToString(ws.AddDomain, ws.Computer, ws.ConnChild, ws.PropData)
			ElseIf propType = TypeCode.Boolean Then
				strValue = ws.ConnChild.InvokeGet(ws.PropData.PropName).ToString
			Else
				strValue = RetString(ws.PropData, ws.ConnChild)
			End If
		Catch
		End Try
		Return strValue
	End Function
	''' <summary>
	''' Splits on the delimiter, normalizes each entry with ValueFix, drops empty entries and
	''' rejoins them. For example, an input of delimiter, "user1", delimiter, delimiter gives "pc1"
	''' &amp; NameSeparator &amp; "user1" with no leading delimiter.
	''' </summary>
	Private Shared Function RetValue(ByVal ws As WorkingSet, ByVal strValue As String) As String
		Dim strNewvalue As String = String.Empty
		Try
			Dim arr() As String = Split(strValue, Helpers.Delimiters.SettingInstringDelimiter)
			For Each strScannedValue As String In arr
				strScannedValue = ValueFix(ws, strScannedValue)
				If Not strScannedValue = String.Empty Then
					strNewvalue &= Helpers.Delimiters.SettingInstringDelimiter & strScannedValue
				End If
			Next
			If strNewvalue.StartsWith(Helpers.Delimiters.SettingInstringDelimiter) Then
				strNewvalue = Replace(strNewvalue, Helpers.Delimiters.SettingInstringDelimiter, String.Empty, 1, 1)
			End If
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return strNewvalue
	End Function
	''' <summary>
	''' Returns an empty string when the property is unset or cannot be read.
	''' </summary>
	Private Shared Function RetString(ByVal sPropData As AddProp, _
	ByVal sConnChild As System.DirectoryServices.DirectoryEntry) As String
		Try
			Dim strValue As Object = Nothing
			strValue = sConnChild.InvokeGet(sPropData.PropName)
			If Not strValue Is Nothing Then
				Return strValue.ToString
			Else
				Return String.Empty
			End If
		Catch
			Return String.Empty
		End Try
	End Function
	''' <summary>
	''' Starts from the computer name. When strOut is not under this domain and computer, it returns
	''' the third PathSeparator-delimited element of strOut instead.
	''' </summary>
	Private Shared Function RetDomain(ByVal ws As WorkingSet, ByVal strOut As String) As String
		Dim strDomain As String = ws.Computer
		Try
			If Not strOut.ToLower(CultureInfo.CurrentCulture) _
			 .StartsWith(StringResources2.WinNTPrefix _
			 .ToLower(CultureInfo.CurrentCulture) & ws.AddDomain.DomainName _
			 .ToLower(CultureInfo.CurrentCulture) & Separators.PathSeparator & ws.Computer.ToLower(CultureInfo.CurrentCulture) & Separators.PathSeparator) Then
				'Split domain from input
				Dim arrSlash() As String = Split(strOut, Separators.PathSeparator)
				strDomain = arrSlash(2)
			End If
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return strDomain
	End Function
	''' <summary>
	''' Keeps the element after the first NameSeparator. A name without a separator is returned
	''' unchanged.
	''' </summary>
	Private Shared Function RetSamname(ByVal strOut As String) As String
		Dim strSam As String = strOut
		Try
			'Split samname from input domain\samname
			If strOut.Contains(Separators.NameSeparator) Then
				Dim arrSlash() As String = Split(strOut, Separators.NameSeparator)
				strSam = arrSlash(1)
			End If
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return strSam
	End Function
	''' <summary>
	''' A name qualified with the computer becomes WinNTPrefix, domain, PathSeparator, computer,
	''' PathSeparator and the name. A name qualified with the domain becomes WinNTPrefix, domain,
	''' PathSeparator and the name. The domain and computer parts are lowercased in both forms.
	''' </summary>
	Private Shared Function ReturnFullpath(ByVal ws As WorkingSet, ByVal strName As String) As String
		Dim strFullpath As String = strName
		Try
			If strName.ToLower(CultureInfo.CurrentCulture) _
			.StartsWith(ws.Computer.ToLower(CultureInfo.CurrentCulture) & Separators.NameSeparator) Then
				strFullpath = StringResources2.WinNTPrefix & _
				ws.AddDomain.DomainName.ToLower(CultureInfo.CurrentCulture) & _
				Separators.PathSeparator & ws.Computer.ToLower(CultureInfo.CurrentCulture) & Separators.PathSeparator & _
				RetSamname(strName)
			ElseIf strName.ToLower(CultureInfo.CurrentCulture) _
			.StartsWith(ws.AddDomain.DomainName.ToLower(CultureInfo.CurrentCulture) & Separators.NameSeparator) Then
				strFullpath = StringResources2.WinNTPrefix & ws.AddDomain.DomainName.ToLower(CultureInfo.CurrentCulture) & _
				Separators.PathSeparator & RetSamname(strName)
			Else
				' Another qualifier becomes WinNTPrefix, the qualifier, PathSeparator and the name. A
				' bare name is treated as local to ws.Computer.
				If strName.Contains(Separators.NameSeparator) Then
					Dim arrar() As String = Split(strName, Separators.NameSeparator)
					strFullpath = StringResources2.WinNTPrefix & arrar(0) & Separators.PathSeparator & arrar(1)
				Else
					strFullpath = StringResources2.WinNTPrefix & ws.Computer.ToLower(CultureInfo.CurrentCulture) & Separators.PathSeparator & _
					RetSamname(strName)
				End If
			End If
		Catch ex As Exception
			Dim MyEr As New ErrControl(ex)
			MyEr.FormErCon()
		End Try
		Return strFullpath
	End Function
#End Region

	''' <summary>
	''' Closes and then disposes the entry. Both steps are skipped when it is Nothing.
	''' </summary>
	Public Shared Sub DoCloseConn(ByVal sConn As DirectoryEntry)
		If Not sConn Is Nothing Then
			sConn.Close()
		End If
		If Not sConn Is Nothing Then
			sConn.Dispose()
		End If
	End Sub
	''' <summary>
	''' Returns False when the checker's computer is not a domain controller. Otherwise it shows a
	''' message naming the computer, closes the form and returns True.
	''' </summary>
	Private Shared Function ExitOnLocalComputer(ByVal sForm As FormSecond, ByVal slItem As myListViewItem) As Boolean
		If Not slItem.Checker.IsDomainController Then Exit Function
		Dim ob As New MessageAsker(Nothing)
		ob.AskMessageBox(InterfaceStrings.strFrInterfacesInhItemCheckerComputerstrText1 _
		(slItem.Checker.Computer), InterfaceStrings2.strFrInterfaceInformation)
		sForm.Close()
		Return True
	End Function
	''' <summary>
	''' Rejects a name that contains any of the listed characters, including both separators, so a
	''' new name cannot be split by the ChildName setter or by RetSamname. It shows the rejected
	''' value and returns True; otherwise it returns False.
	''' </summary>
	Private Shared Function ExitOnStringContainIllegalCharacters(ByVal strValue As String) As Boolean
		If (strValue.Contains(Separators.IllegalChar1) Or strValue.Contains(Separators.IllegalChar2) _
		Or strValue.Contains(Separators.PathSeparator) Or strValue.Contains(Separators.NameSeparator) Or strValue.Contains(Separators.IllegalChar3) Or strValue.Contains(Separators.IllegalChar4) Or _
		strValue.Contains(Separators.IllegalChar5) Or strValue.Contains(Separators.IllegalChar6) Or strValue.Contains(Separators.IllegalChar7) _
		Or strValue.Contains(Separators.IllegalChar8) Or strValue.Contains(Separators.IllegalChar9) Or strValue.Contains(Separators.IllegalChar10) _
		Or strValue.Contains(Separators.IllegalChar11) Or strValue.Contains(Separators.IllegalChar12) Or strValue.Contains(Separators.IllegalChar13)) Then
			Dim ob As New MessageAsker(Nothing)
			ob.AskMessageBox(InterfaceStrings.strFrInterfacestrValuestrText1(strValue), InterfaceStrings2.strFrInterfaceInformation)
			Return True
		End If
	End Function
End Class
End Namespace

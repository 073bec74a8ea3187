' Builds or refreshes a myListViewItem for one directory object by inserting one sub-item per
' column of a myListView, with values read through a lazily created ADEntry. The object arrives as
' a path, a list item, a SearchResult or a DirectoryEntry. Conn, ObjCategory, lItem and AD are
' each derived on first use and then cached. Objects whose category equals
' StringTableTwo.Message30 go to ADTombStone. Empty and shadow items put fixed text in most
' columns instead of reading AD.
Imports System.Globalization
Imports Localization
Namespace AducPlus
Public Class ADListView

#Region " Declare "

	'@ strAdsPath
	Private _adsPath As String
	'@ bobListView
	Private _listView As myListView
	'@ bobConn
	Private _conn As DirectoryServices.DirectoryEntry
	'@ bobObjCategory
	Private _objCategory As String
	'@ bobLitem
	Private _lItem As myListViewItem
	'@ bobIsDelObject
	Private _isDelObject As Boolean
	''' <summary>
	''' This is the first column index to fill. It is replaced by the list view's own
	''' PropsRetrievalStart whenever a list view is set.
	''' </summary>
	Private _propsRetrievalStart As Integer = 1
	' @ PropsToLoad
	Private _propsToLoad As ArrayList
	'@ blADEntry
	Private _adEntry As ADEntry

#End Region

#Region " new "

	Public Sub New(ByVal strAdsPath As String, ByVal sListview As myListView)
		_adsPath = strAdsPath
		_listView = sListview
	End Sub
	Public Sub New(ByVal slItem As myListViewItem, ByVal sListview As myListView)
		lItem = slItem
		_listView = sListview
		_adsPath = slItem.AdsPath
		ObjCategory = slItem.ObjCategory
	End Sub
	Public Sub New(ByVal sResult As DirectoryServices.SearchResult, ByVal strObjCategory As String, ByVal sListview As myListView)
		ObjCategory = strObjCategory
		_listView = sListview
		_adsPath = sResult.Path
		' Storing the entry here keeps the Conn getter from opening a second entry from the path.
		Conn = sResult.GetDirectoryEntry()
	End Sub
	Public Sub New(ByVal sConn As DirectoryServices.DirectoryEntry, ByVal sListview As myListView)
		Conn = sConn
		_listView = sListview
		_adsPath = sConn.Path
	End Sub
	Public Sub New(ByVal sConn As DirectoryServices.DirectoryEntry, ByVal strObjCategory As String, ByVal sListview As myListView)
		Conn = sConn
		ObjCategory = strObjCategory
		_listView = sListview
		_adsPath = sConn.Path
	End Sub

#End Region

#Region " Properties "

	Private Property Conn() As DirectoryServices.DirectoryEntry
		Get
			If _conn Is Nothing Then
				_conn = New DirectoryServices.DirectoryEntry(_adsPath.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, UiControls.AuthType)
			End If
			Return _conn
		End Get
		Set(value As DirectoryServices.DirectoryEntry)
			_conn = value
		End Set
	End Property
	Private Property ObjCategory() As String
		Get
			If _objCategory Is Nothing Then
				_objCategory = Conn.SchemaClassName().ToLower(CultureInfo.CurrentCulture)
			End If
			Return _objCategory
		End Get
		Set(value As String)
			_objCategory = value
		End Set
	End Property
	Private Property lItem() As myListViewItem
		Get
			If _lItem Is Nothing Then
				_lItem = New myListViewItem(Conn, ObjCategory)
			End If
			Return _lItem
		End Get
		Set(value As myListViewItem)
			_lItem = value
		End Set
	End Property
	Private ReadOnly Property IsDelObject() As Boolean
		Get
			If ObjCategory = StringTableTwo.Message30 Then
				_isDelObject = True
			End If
			Return _isDelObject
		End Get
	End Property
	Private ReadOnly Property PropsRetrievalStart() As Integer
		Get
			If _listView IsNot Nothing Then
				_propsRetrievalStart = _listView.PropsRetrievalStart
			End If
			Return _propsRetrievalStart
		End Get
	End Property
	Private ReadOnly Property PropsToLoad() As ArrayList
		Get
			If _propsToLoad Is Nothing Then
				_propsToLoad = New ArrayList
				Dim item As myListViewColumnHeader
				' Each column's PropData is taken in column order, so list index i lines up with
				' column i.
				For Each item In _listView.Columns
					_propsToLoad.Add(item.PropData)
				Next
			End If
			Return _propsToLoad
		End Get
	End Property
	Private ReadOnly Property AD() As ADEntry
		Get
			If _adEntry Is Nothing Then
				_adEntry = New ADEntry(lItem, True)
			End If
			Return _adEntry
		End Get
	End Property

#End Region

#Region " Scassaporte "

	Public Sub AddAttrs()
		Try

			If Me.DoTombStoneAttrs() Then
				Exit Sub
			End If

			Me.DoAddProps()

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		Finally

			Me.DoCloseConn()

		End Try
	End Sub

	Public Sub UpdateItem()
		Try

			' lItem.Strip runs before the sub-items are inserted again. No tombstone check is made
			' on this path.
			Me.DoStripItem()
			Me.DoAddProps()

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		Finally

			Me.DoCloseConn()

		End Try
	End Sub

	Public Sub AddItem()
		Try

			If Me.DoTombStoneItem() Then
				Exit Sub
			End If

			Me.DoAddProps()
			' The item is added to the list view only after all sub-items are inserted. An error
			' caught before this point leaves it out.
			Me.DoAddListitem()

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		Finally

			Me.DoCloseConn()

		End Try
	End Sub

	Public Sub AddEmptyItem()
		Try

			Me.DoAddEmptyProps()
			Me.DoAddListitem()

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		End Try
	End Sub

	Public Sub AddShadow()
		Try

			' The shadow item must replace lItem before DoAddEmptyProps, or the empty sub-items
			' would go onto the previous item.
			Me.DoCreateShadowItem()
			Me.DoAddEmptyProps()
			Me.DoAddListitem()

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		End Try
	End Sub

	Public Function RetItem() As myListViewItem
		Try

			If Me.DoTombStoneRetItem() Then
				' Exit Try skips DoAddProps but still runs the Finally. lItem then holds the item
				' that ADTombStone returned.
				Exit Try
			End If

			Me.DoAddProps()

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		Finally

			Me.DoCloseConn()

		End Try

		Return lItem

	End Function

	Private Sub DoStripItem()
		lItem.Strip()
	End Sub
	Private Sub DoAddProps()
		If PropsToLoad Is Nothing Then
			Exit Sub
		End If

		Dim i As Integer
		' For example, with PropsRetrievalStart 1 and four columns, indexes 1, 2 and 3 are each
		' inserted at the position matching their column, and lower indexes are left as they are.
		For i = PropsRetrievalStart To PropsToLoad.Count - 1
			DoAddProp(i, CType(PropsToLoad.Item(i), AddProp))
		Next

	End Sub
	Private Sub DoAddProp(ByVal a As Integer, ByVal b As AddProp)
		Try

			' An insert or read that throws is reported here, and the loop moves on to the next
			' column.
			lItem.SubItems.Insert(a, New mySubItem(AD.RetAttrToString(b.Identifier), b))

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		End Try
	End Sub
	Private Sub DoAddEmptyProps()
		If PropsToLoad Is Nothing Then
			Exit Sub
		End If

		Dim i As Integer
		For i = PropsRetrievalStart To PropsToLoad.Count - 1
			DoAddEmptyProp(i, CType(PropsToLoad.Item(i), AddProp))
		Next
	End Sub
	Private Sub DoAddEmptyProp(ByVal a As Integer, ByVal b As AddProp)
		Try

			' Only the type and canonical name columns get text. The canonical name comes from a
			' separate ADEntry on _adsPath rather than from the cached AD.
			If b.Identifier = LocalizedStrings.strFrType Then

				lItem.SubItems.Insert(a, New mySubItem(ConfigTexts.ConfigTextEleven, b))

			ElseIf b.Identifier = LocalizedStrings.strFrCanonicalName Then

				lItem.SubItems.Insert(a, New mySubItem(New ADEntry(_adsPath).RetAttrToString(LocalizedStrings.strFrCanonicalName), b))

			Else

				lItem.SubItems.Insert(a, New mySubItem(String.Empty, b))

			End If

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		End Try
	End Sub
	Private Sub DoCreateShadowItem()
		' The name comes from the entry at _adsPath and the domain from the path itself.
		' StringTableTwo.Message61 is passed as the third argument.
		lItem = New myListViewItem(New ADEntry(_adsPath).RetAttrToString(LocalizedStrings.strFrAdName), _adsPath, StringTableTwo.Message61, New ADDomain().GetDomainFromPath(_adsPath))
	End Sub
	Private Sub DoAddListitem()
		_listView.Items.Add(lItem)
	End Sub

#End Region

#Region " Private "

	Private Sub DoCloseConn()
		AD.DoCloseConn()
	End Sub
	Private Function DoTombStoneAttrs() As Boolean
		If Me.IsDelObject Then
			Dim d As New ADTombStone(_adsPath)
			d.AddAttrs(lItem, _listView)
			Return True
		End If
	End Function
	Private Function DoTombStoneItem() As Boolean
		If Me.IsDelObject Then
			Dim d As New ADTombStone(_adsPath)
			d.AddItem(_listView)
			Return True
		End If
	End Function
	Private Function DoTombStoneRetItem() As Boolean
		If Me.IsDelObject Then
			' Assigning lItem here is what makes RetItem return the tombstone item.
			lItem = New ADTombStone(_adsPath).RetItem(_listView)
			Return True
		End If
	End Function

#End Region

End Class
End Namespace

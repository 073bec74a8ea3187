' Fills a myDataGridView with the attribute values of one directory object. FillGridView adds one
' row per property, while AddRow and RetRow build a single row holding one cell per property. The
' object comes in as a path, a list item or an open DirectoryEntry. Conn, ObjCategory, lItem, AD
' and Row are each built on first use and cached, so all three inputs lead to the same chain.
' Objects whose category equals StringTableTwo.Message30 are handed to ADTombStone instead, and
' each public call closes the ADEntry in its Finally block.
Imports System.Globalization
Imports Localization
Namespace AducPlus
Public Class ADDataGrid

#Region " Declare "

	'@ strAdsPath
	Private _adsPath As String
	'@ bobDataGrid
	Private _dataGrid As myDataGridView
	''' <summary>
	''' When True, IsHiddenProp hides the IP address and current user properties. Only the second
	''' FillGridView overload sets this, so the first overload keeps the last value, which is False
	''' by default.
	''' </summary>
	Private _isNoIp As Boolean
	'@ bobConn
	Private _conn As DirectoryServices.DirectoryEntry
	'@ bobObjCategory
	Private _objCategory As String
	'@ bobLitem
	Private _lItem As myListViewItem
	'@ bobIsDelObject
	Private _isDelObject As Boolean
	'@ bobPropsToLoad
	Private _propsToLoad As ArrayList
	'@ blADEntry
	Private _adEntry As ADEntry
	Private _row As myDataGridViewRow

#End Region

#Region " new "

	Public Sub New(ByVal strAdsPath As String, ByVal sDataGrid As myDataGridView)
		_adsPath = strAdsPath
		_dataGrid = sDataGrid
		_dataGrid.AdsPath = _adsPath
	End Sub
	Public Sub New(ByVal slItem As myListViewItem, ByVal sDataGrid As myDataGridView)
		lItem = slItem
		_dataGrid = sDataGrid
		_adsPath = slItem.AdsPath
		ObjCategory = slItem.ObjCategory
		_dataGrid.AdsPath = _adsPath
	End Sub
	Public Sub New(ByVal sConn As DirectoryServices.DirectoryEntry, ByVal sDataGrid As myDataGridView)
		Conn = sConn
		_dataGrid = sDataGrid
		_adsPath = sConn.Path
		_dataGrid.AdsPath = _adsPath
	End Sub

#End Region

#Region " properties "

	Private Property Conn() As DirectoryServices.DirectoryEntry
		Get
			If _conn Is Nothing Then
				' Runs only when no entry was passed in. The path's LdapPrefixLower text becomes
				' LdapPrefix, and the Nothing user and password make the bind use the current
				' security context with UiControls.AuthType.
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
				_objCategory = Conn.SchemaClassName.ToLower(CultureInfo.CurrentCulture)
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
			' _isDelObject is only ever set to True, so once the cached category matches, it stays
			' True.
			If ObjCategory = StringTableTwo.Message30 Then
				_isDelObject = True
			End If
			Return _isDelObject
		End Get
	End Property
	Private Property PropsToLoad() As ArrayList
		Get
			' A Nothing value, including one passed to FillGridView, makes this rebuild the list
			' from each grid column's Propdata, so this getter never returns Nothing.
			If _propsToLoad Is Nothing Then
				_propsToLoad = New ArrayList
				Dim item As myDataGridViewColumn
				For Each item In _dataGrid.Columns
					_propsToLoad.Add(item.Propdata)
				Next
			End If
			Return _propsToLoad
		End Get
		Set(value As ArrayList)
			_propsToLoad = value
		End Set
	End Property
	Private ReadOnly Property AD() As ADEntry
		Get
			If _adEntry Is Nothing Then
				_adEntry = New ADEntry(lItem, True)
			End If
			Return _adEntry
		End Get
	End Property
	Private ReadOnly Property Row() As myDataGridViewRow
		Get
			If _row Is Nothing Then
				_row = New myDataGridViewRow(Conn, ObjCategory)
			End If
			Return _row
		End Get
	End Property

#End Region

#Region " Scassaporte "

	Public Sub FillGridView(ByVal sPropsToLoad As ArrayList)
		Try

			Me.PropsToLoad = sPropsToLoad
			' The tombstone path fills the grid itself and returns True. The Finally still calls
			' DoCloseConn, which first builds an ADEntry through AD if none exists.
			If Me.DoTombStoneGrid() Then
				Exit Sub
			End If
			_dataGrid.Rows.Clear()
			Me.DoAddProps()

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		Finally

			Me.DoCloseConn()

		End Try
	End Sub
	Public Sub FillGridView(ByVal sPropsToLoad As ArrayList, ByVal sIsNoIp As Boolean)
		Try

			Me.PropsToLoad = sPropsToLoad
			_isNoIp = sIsNoIp
			If Me.DoTombStoneGrid() Then
				Exit Sub
			End If
			_dataGrid.Rows.Clear()
			Me.DoAddProps()

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		Finally

			Me.DoCloseConn()

		End Try
	End Sub
	Public Sub AddRow()
		Try

			Me.DoAddCells()
			Me.DoAddrow()

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		Finally

			Me.DoCloseConn()

		End Try
	End Sub
	Public Function RetRow() As myDataGridViewRow
		Try

			Me.DoAddCells()

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		Finally

			Me.DoCloseConn()

		End Try

		' Returned even after a caught error, holding whatever cells were added before the error.
		Return Row

	End Function

#End Region

#Region " Private "

	Private Sub DoAddProps()
		If PropsToLoad Is Nothing Then
			Exit Sub
		End If

		Dim i As Integer
		For i = 0 To PropsToLoad.Count - 1
			' The cast runs outside DoAddProp's Try, so an entry that is not an AddProp aborts the
			' remaining properties and is reported by FillGridView's handler.
			DoAddProp(CType(PropsToLoad.Item(i), AddProp))
		Next

	End Sub
	Private Sub DoAddProp(ByVal a As AddProp)
		Try

			' Exactly one of these two calls adds a row. With _isNoIp True and the identifier
			' equal to strFrIPAddress or strFrCurrentUser, the row gets empty text; in every other
			' case it gets the value read through AD.
			Me.DoAddEmptyRow(a)
			Me.DoAddValueRow(a)

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		End Try
	End Sub
	Private Sub DoAddEmptyRow(ByVal a As AddProp)
		If Not Me.IsHiddenProp(a) Then
			Exit Sub
		End If
		_dataGrid.Rows.Add(New myDataGridViewRow(_dataGrid, String.Empty, a))
	End Sub
	Private Sub DoAddValueRow(ByVal a As AddProp)
		If Me.IsHiddenProp(a) Then
			Exit Sub
		End If
		_dataGrid.Rows.Add(New myDataGridViewRow(_dataGrid, AD.RetAttrToString(a.Identifier), a))
	End Sub
	Private Sub DoAddCells()
		If PropsToLoad Is Nothing Then
			Exit Sub
		End If

		Dim i As Integer
		' Starts at index 1, so the first property gets no cell from this loop. Each later
		' property is read through AD and appended to the cached Row.
		For i = 1 To PropsToLoad.Count - 1
			DoAddCell(CType(PropsToLoad.Item(i), AddProp))
		Next

	End Sub
	Private Sub DoAddCell(ByVal a As AddProp)
		Try

			Row.Cells.Add(New myDataGridViewTextBoxCell(AD.RetAttrToString(a.Identifier), a))

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		End Try
	End Sub
	Private Sub DoAddrow()
		_dataGrid.Rows.Add(Row)
	End Sub
	Private Sub DoCloseConn()
		AD.DoCloseConn()
	End Sub
	Private Function DoTombStoneGrid() As Boolean
		If Me.IsDelObject Then
			Dim d As New ADTombStone(_adsPath)
			d.FillGridView(_dataGrid, PropsToLoad)
			Return True
		End If
	End Function
	''' <summary>
	''' Falls through to the Boolean default False when _isNoIp is False or the identifier matches
	''' neither string.
	''' </summary>
	Private Function IsHiddenProp(ByVal a As AddProp) As Boolean
		If _isNoIp Then
			If (a.Identifier = LocalizedStrings.strFrIPAddress) OrElse (a.Identifier = LocalizedStrings.strFrCurrentUser) Then
				Return True
			End If
		End If
	End Function

#End Region

End Class
End Namespace

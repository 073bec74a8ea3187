Imports Localization

Namespace AducPlus
	''' <summary>
	''' Strips the item, then appends three sub items in a fixed order: location, identifier and
	''' last logon. Attribute columns are filled only when the view has more columns than
	''' PropsRetrievalStart.
	''' </summary>
	Public Class FilterAdCreateSubItemsObsolete
		''' <summary>Data object External data object </summary>
		Public ThreadData As FilterAdData
		Dim LvThis As myListView
		Dim strIdentifier As String
		Public Sub New(ByVal sThreadData As FilterAdData)
			ThreadData = sThreadData
		End Sub

		''' <summary>
		''' Creating after retrieve main data
		''' </summary>
		''' <param name = "sLview">LISTVIEW parent ; so can use it property ID not need to delare on:focus and lost focus</param>
		Public Sub Create(ByVal sLview As myListView, ByVal strIdentifier As String)
			LvThis = sLview
			Me.strIdentifier = strIdentifier
			MainSub()
		End Sub
#Region "All subroutines"

		Private Sub MainSub()
			' Strip runs before SetSubHead, which reads AdsPath for the location entry.
			StripPath()
			SetSubHead()
			'for attributes of item
			AddSubAttrib()
		End Sub

		''' <summary>
		''' Strip
		''' </summary>
		Private Sub StripPath()
			ThreadData.lItem.Strip()
		End Sub
		''' <summary>
		''' Set sub head
		''' </summary>
		Private Sub SetSubHead()
			'add location
			ThreadData.lItem.SubItems.Add(New mySubItem(ThreadData.lItem.AdsPath, New AddProp(LocalizedStrings.strFrADLocation)))
			'add IDVALUE
			ThreadData.lItem.SubItems.Add(New mySubItem(String.Empty, New AddProp(strIdentifier)))
			'add Last Logon
			ThreadData.lItem.SubItems.Add(New mySubItem(String.Empty, New AddProp(LocalizedStrings.strFrLoggedonlasttoServer)))
		End Sub

		''' <summary>
		''' Do ADD ATTRIBS if more columns
		''' </summary>
		Private Sub AddSubAttrib()
			' With 3 columns and PropsRetrievalStart 3 there is no attribute column to fill, so
			' this returns.
			If LvThis.Columns.Count <= LvThis.PropsRetrievalStart Then Exit Sub
			'this cannot be done in other thread ; this is not store procedure
			Dim SUBARRAY As New ADListView(ThreadData.lItem, LvThis)
			SUBARRAY.AddAttrs()
		End Sub

#End Region
	End Class
End Namespace

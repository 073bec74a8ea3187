Namespace AducPlus
	''' <summary>
	''' Same flow as the variant with fixed sub items, but without location, identifier or last
	''' logon entries.
	''' </summary>
	Public Class FilterAdCreateSubItemsOther
		''' <summary>Data object External data object </summary>
		Public ThreadData As FilterAdData
		Dim LvThis As myListView
		Public Sub New(ByVal sThreadData As FilterAdData)
			ThreadData = sThreadData
		End Sub

		''' <summary>
		''' Creating after retrieve main data
		''' </summary>
		''' <param name = "sLview">LISTVIEW parent ; so can use it property ID not need to delare on:focus and lost focus</param>
		Public Sub Create(ByVal sLview As myListView)
			LvThis = sLview
			MainSub()
		End Sub
#Region "All subroutines"

		Private Sub MainSub()
			StripPath()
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
		''' Do ADD ATTRIBS if more columns
		''' </summary>
		Private Sub AddSubAttrib()
			' With Columns.Count at or below PropsRetrievalStart there is no attribute column to
			' fill.
			If LvThis.Columns.Count <= LvThis.PropsRetrievalStart Then Exit Sub
			'this cannot be done in other thread ; this is not store procedure
			Dim SUBARRAY As New ADListView(ThreadData.lItem, LvThis)
			SUBARRAY.AddAttrs()
		End Sub

#End Region
	End Class
End Namespace

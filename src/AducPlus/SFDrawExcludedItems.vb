Imports System.Globalization

Namespace AducPlus
	''' <summary>
	''' Returns the items of the exclusion list that have no name match in the other list, as new
	''' list view items without duplicate paths.
	''' </summary>
	Public Class SFDrawExcludedItems
		'the form ref
		Dim FrmThis As FormSecond
		'ListOfItems
		Dim ListOfItemsAllMinusExc As ArrayList
		Dim ListOfItemsExc As ArrayList
		'the new array
		Dim ListOfNewItems As New ArrayList

		''' <summary>
		''' HMS get exclusion
		''' </summary>
		''' <param name = "sForm">Form</param>
		Sub New(ByVal sForm As FormSecond, ByVal sArrAllMinusExlude As ArrayList, ByVal sArrExlude As ArrayList)
			FrmThis = sForm
			ListOfItemsAllMinusExc = sArrAllMinusExlude
			ListOfItemsExc = sArrExlude
		End Sub

		''' <summary>
		''' GroupMember
		''' </summary>
		''' <returns>gives the excluded items</returns>
		Public ReadOnly Property GetArray() As ArrayList
			Get
				' Each read repeats the check on the same list. Duplicates by AdsPath are skipped,
				' so repeated reads add nothing new.
				GetExcluded()
				Return ListOfNewItems
			End Get
		End Property

#Region " Get Exludeditems "
		''' <summary>
		''' get those members which are in the exclusion and in reginal groups members list
		''' </summary>
		Private Sub GetExcluded()
			' Every exclusion item is checked against the whole other list, only candidates with a
			' Root count as a match, and the cost is the product of the sizes: 50 × 200 gives
			' 10,000 comparisons.
			For Each myListViewItem As AddMembership In ListOfItemsExc
				'check all those which are not in the affected OU
				GetCheck(myListViewItem)
			Next
		End Sub
		''' <summary>
		''' Write  out the true excluded items
		''' </summary>
		''' <param name = "myListViewItem">The check on this item</param>
		Private Sub GetCheck(ByVal myListViewItem As AddMembership)
			'all the possibility of the not excluded items
			For Each itm As AddMembership In ListOfItemsAllMinusExc
				'if the given OU is in the myListViewItemUcase than it is not an excluded item
				If GetItemIsValid(myListViewItem, itm) Then Return
			Next
			'if not fond than it is an excluded item
			GetExlude(myListViewItem)
		End Sub
		''' <summary>
		''' Check if the item is a valid item
		''' </summary>
		''' <returns>True if is a valid item</returns>
		Private Function GetItemIsValid(ByVal myMembership As AddMembership, ByVal itm As AddMembership) As Boolean
			'the strThisOu is in alloverExlTree : it must be a validItem
			If itm.Root Is Nothing Then Exit Function
			'is it the myListViewItem or is it a value in the myListViewItem
			If myMembership.DisName.ToLower(CultureInfo.CurrentCulture) <> itm.DisName.ToLower(CultureInfo.CurrentCulture) Then Exit Function
			'this is a valid item : do not check any further just set true
			Return True
		End Function
		''' <summary>
		''' Do everything to draw when it is an excluded item
		''' </summary>
		''' <param name = "itmAddMembership">The validated item</param>
		Private Sub GetExlude(ByVal itmAddMembership As AddMembership)
			'check for doubled
			If GetExludeCheckDoubled(itmAddMembership) Then Exit Sub
			'add to the ListOfNewItems
			ListOfNewItems.Add(New ADListView(itmAddMembership.lItem.CloneAndStrip, FrmThis.myListView1).RetItem)
		End Sub
		''' <summary>
		''' check for the already added items
		''' </summary>
		''' <param name = "itmAddMembership">Getcheck</param>
		''' <returns>GetExlude if the item is already added</returns>
		Private Function GetExludeCheckDoubled(ByVal itmAddMembership As AddMembership) As Boolean
			'check for doubled
			For Each itm As myListViewItem In ListOfNewItems
				' Paths are compared case-insensitively with the current culture.
				If itm.AdsPath.ToLower(CultureInfo.CurrentCulture) <> itmAddMembership.AdsPath.ToLower(CultureInfo.CurrentCulture) Then Continue For
				Return True
			Next
		End Function
#End Region
	End Class
End Namespace

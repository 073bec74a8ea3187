Imports Localization

Namespace AducPlus
	Public Class FormDrawAndMemberships
		Dim frm As FormSecond

		''' <summary>
		''' Holds a stripped copy of each From group whose member link was removed. Only member
		''' removals add to it; memberOf removals do not.
		''' </summary>
		Public ArrRemovedMemberhips As New ArrayList

		Sub New(ByVal sForm As FormSecond)
			frm = sForm
		End Sub

		''' <summary>
		''' Draw the all the entries and clear entries
		''' </summary>
		''' <remarks>Especially for reload button</remarks>
		Public Sub LoadToForm()
			' Sets the columns first, then replays the resize handler so the entries are drawn
			' again, as on reload.
			frm.myDrawBox1.SetColumns(0, 0)
			'load the control
			Dim DrawBoxEventResize As New DrawBoxEventResize(frm.myDrawBox1)
			DrawBoxEventResize.DoEvent()
		End Sub
		''' <summary>
		''' Re-evaluate the Effective Memberships
		''' </summary>
		Public Sub RefreshMe()
			frm.myDrawBox1.RefreshMe()
		End Sub
		''' <summary>
		''' Remove all the memberships
		''' </summary>

		Public Sub RemoveMemberships()
			Try
				' Each removal passes False so the rebind runs only once, in Finally. The loop
				' stops at the first line that could not be removed, and later lines are left
				' untouched.
				For Each line As DrawLine In ListCaches.Cache4
					If Not RemoveMembership(line, False) Then Exit For
				Next
			Catch ex As Exception
				'write to error file and create message to user
				Dim ErBlock As New ErrControl(ex)
				ErBlock.FormErCon()
			Finally
				' Runs even after an exception, so the form rebinds whatever was already removed.
				Finishing(True)
			End Try
		End Sub
		''' <summary>
		''' Remove the given membership
		''' </summary>
		''' <param name = "sLine">Line</param>
		''' <param name = "sIsDoFinish">Finishing : wait with rebinding for next call preform</param>
		''' <remarks>combined cases can be called from forcemembers at this moment</remarks>
		Public Function RemoveMembership(ByVal sLine As DrawLine, ByVal sIsDoFinish As Boolean) As Boolean
			Try
				' Or evaluates both calls. Each one does nothing and returns False unless the form
				' type fits its case.
				If RemoveMemberof(sLine) Or RemoveMember(sLine) Then Return True
				' Returns False when nothing was removed. An exception also ends with False, after
				' the error is reported.
				Exit Function
			Catch ex As Exception
				'write to error file and create message to user
				Dim ErBlock As New ErrControl(ex)
				ErBlock.FormErCon()
			Finally
				' Runs whether or not the removal succeeded.
				Finishing(sIsDoFinish)
			End Try
		End Function
		''' <summary>
		''' remove memberof
		''' </summary>
		''' <param name = "Line">Line</param>
		Private Function RemoveMemberof(ByVal Line As DrawLine) As Boolean
			If Not frm.FormType.TypeIsDrawAndMemberOfs Then Exit Function
			'check
			Dim membership As New ADMembership(Line.GroupFrom.lItem, True)
			'remove from LDAP
			If Not membership.Remove(LocalizedStrings.strFrAdMemberOf, Line.GroupTo.lItem) Then Exit Function
			Return True
		End Function
		''' <summary>
		''' remove member
		''' </summary>
		''' <param name = "Line">Line</param>
		Private Function RemoveMember(ByVal Line As DrawLine) As Boolean
			If Not (frm.FormType.TypeIsDrawAndmembers Or frm.FormType.TypeIsDrawAndmembersIncFDomains) Then Exit Function
			Dim membership As New ADMembership(Line.GroupFrom.lItem, True)
			'remove from LDAP
			If Not membership.Remove(LocalizedStrings.strFrAdMembers, Line.GroupTo.lItem) Then Exit Function
			' Recorded only after the directory removal succeeded.
			ArrRemovedMemberhips.Add(Line.GroupFrom.lItem.CloneAndStrip)
			Return True
		End Function
		''' <summary>
		''' Do finishing
		''' </summary>
		''' <param name = "DoFinish">It gives the sign to do the finish: refresh and rebinding</param>
		Private Sub Finishing(ByVal DoFinish As Boolean)
			' Callers that remove several lines pass False to avoid a rebind after each one.
			If Not DoFinish Then Return
			'i have to call sharing rebinding function
			Dim obFin As New Finish
			obFin.DoFinish()
		End Sub
#Region " Properties - Forwarding "
		''' <summary>
		''' ArrEffMemberships
		''' </summary>
		Public ReadOnly Property ArrEffMemberships() As ArrayList
			Get
				Return frm.myDrawBox1.ArrEffMemberships
			End Get
		End Property
		''' <summary>
		''' ArrDrawItems
		''' </summary>
		Public ReadOnly Property ArrDrawItems() As ArrayList
			Get
				Return frm.myDrawBox1.ArrDrawItems
			End Get
		End Property
		''' <summary>
		''' ArrDrawLines
		''' </summary>
		Public ReadOnly Property ArrDrawLines() As ArrayList
			Get
				Return frm.myDrawBox1.ArrDrawLines
			End Get
		End Property
		''' <summary>
		''' ArrColumns
		''' </summary>
		Public ReadOnly Property ArrColumns() As ArrayList
			Get
				Return frm.myDrawBox1.ArrColumns
			End Get
		End Property
#End Region

	End Class
End Namespace

' Checks whether the directory object at a path has the same members, or belongs to the same
' groups, as a list remembered from another object, and writes a matching sentence to the output
' box. Both public methods share _isSame. DoMemberOfCompare sets it and the write method reads it
' right after, so each comparison must run before its write.
Imports System.Globalization
Imports Localization
Namespace AducPlus
Public Class ADMemberCompare

#Region " Declare "

	Private _adsPath As String
	Private _oldCN As String
	Private _oldMember As String
	Private _oldMemberOf As String
	Private _isSame As Boolean

#End Region

#Region " Constructor "

	Public Sub New(ByVal strAdsPath As String)

		_adsPath = strAdsPath

	End Sub

#End Region

#Region " Scassaporte "

	Public Sub MemberCompare(ByVal sCNold As String, ByVal sOldMember As String)
		Try

			_oldCN = sCNold
			_oldMember = sOldMember

			' The member check reuses DoMemberOfCompare, only with the strFrAdMembers attribute.
			DoMemberOfCompare(_oldMember, New ADEntry(_adsPath).RetAttrToString(LocalizedStrings.strFrAdMembers))

			Me.GoWriteCompareResult()

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		End Try
	End Sub

	Private Sub GoWriteCompareResult()

		If _isSame Then
			Dim write As New WriteOutput()
			write.WriteToOutputBox(InterfaceStrings.strFrInterfaceCheckhasthesamemembersas(New ADEntry(_adsPath).RetAttrToString(LocalizedStrings.strFrAdName), _oldCN))

		Else

			Dim write As New WriteOutput()
			write.WriteToOutputBox(InterfaceStrings.strFrInterfaceCheckdoesNOThavethesamemembersas(New ADEntry(_adsPath).RetAttrToString(LocalizedStrings.strFrAdName), _oldCN))

		End If

	End Sub

	Public Sub MemberOfCompare(ByVal sCNold As String, ByVal sOldMemberOf As String)
		Try

			_oldCN = sCNold
			_oldMemberOf = sOldMemberOf

			DoMemberOfCompare(_oldMemberOf, New ADEntry(_adsPath).RetAttrToString(LocalizedStrings.strFrAdMemberOf))

			Me.GoWriteCompareResultMemberOf()

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		End Try
	End Sub

	Private Sub GoWriteCompareResultMemberOf()

		If _isSame Then

			Dim write As New WriteOutput()
			write.WriteToOutputBox(InterfaceStrings.strFrInterfaceCheckismemberofthesamegroupsas(New ADEntry(_adsPath).RetAttrToString(LocalizedStrings.strFrAdName), _oldCN))

		Else

			Dim write As New WriteOutput()
			write.WriteToOutputBox(InterfaceStrings.strFrInterfaceCheckisNOTmemberofthesamegroupsas(New ADEntry(_adsPath).RetAttrToString(LocalizedStrings.strFrAdName), _oldCN))

		End If

	End Sub

	Private Sub DoMemberOfCompare(ByVal a As String, ByVal c As String)

		_isSame = False

		' For example, old pieces "Sales" and "Admin" count as the same when the current value
		' contains both, ignoring case. "Admin" also matches inside "Admins", and extra entries in
		' the current value are not checked.
		Dim b() As String = Split(a, Helpers.Delimiters.SettingInstringDelimiter)

		Dim i As Integer
		' An empty old list splits into one empty piece, which every string contains, so the
		' result is True.
		For i = 0 To b.Length - 1
			If c.ToLower(CultureInfo.CurrentCulture).Contains(b(i).ToLower(CultureInfo.CurrentCulture)) = False Then
				' Any one missing piece ends the check and leaves _isSame False.
				Exit Sub
			End If
		Next

		_isSame = True

	End Sub

#End Region

End Class
End Namespace

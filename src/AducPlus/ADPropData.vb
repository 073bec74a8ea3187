' Copies the current value of each requested attribute of one object into the OldValue of its
' AddProp, then closes the entry. Every list element must be an AddProp.
Namespace AducPlus
Public Class ADPropData

#Region " Declare "

	'@ strAdsPath
	Private _adsPath As String
	Private _propsToLoad As ArrayList
	' @ bloADEntry
	Private _adEntry As ADEntry

#End Region

#Region " new "

	Public Sub New(ByVal strAdsPath As String, ByVal sPropsToLoad As ArrayList)
		_adsPath = strAdsPath
		_propsToLoad = sPropsToLoad
	End Sub
#End Region

#Region " properties "

	Private ReadOnly Property AD() As ADEntry
		Get
			If _adEntry Is Nothing Then
				_adEntry = New ADEntry(_adsPath, True)
			End If
			Return _adEntry
		End Get
	End Property

#End Region

#Region " Scassaporte "

	Public Sub FillPropDataArray()
		Try

			Me.DoFillOldValues()

		Catch ex As Exception

			Dim err As New ErrControl(ex)
			err.FormErCon()

		Finally

			Me.DoCloseConn()

		End Try
	End Sub

#End Region

#Region " Private "

	Private Sub DoFillOldValues()

		For Each item As AddProp In _propsToLoad
			' A failing read or cast stops the loop, and earlier items keep their new OldValue.
			item.OldValue = AD.RetAttrToString(item.Identifier)
		Next

	End Sub
	Private Sub DoCloseConn()
		AD.DoCloseConn()
	End Sub

#End Region

End Class
End Namespace

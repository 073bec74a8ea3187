Imports System.Globalization

Namespace AducPlus
	''' <summary>
	''' Reports whether the proposed membership's name appears among its own ancestors, found by
	''' walking the Parent chain upward.
	''' </summary>
	Public Class SFDrawCheckLoop
		Dim ProposedMembership As AddMembership
		Dim pIsLoop As Boolean

		''' <summary>
		''' CheckLoop
		''' </summary>
		''' <param name = "sMembership">propposed ProposedMembership</param>
		Sub New(ByVal sMembership As AddMembership)
			ProposedMembership = sMembership
		End Sub

		''' <summary>
		''' if there is a loop
		''' </summary>
		Public ReadOnly Property IsLoop() As Boolean
			Get
				' Every read walks the chain again, but pIsLoop is never reset, so once True it
				' stays True.
				RunMe(ProposedMembership)
				Return pIsLoop
			End Get
		End Property

#Region " All Private subroutines "
		''' <summary>
		''' check for a givee node is there in this branch
		''' </summary>
		''' <param name = "src">given</param>
		''' <remarks>recursive</remarks>
		Private Sub RunMe(ByVal src As AddMembership)
			'true or null or reach the end, end it
			If pIsLoop OrElse src Is Nothing Then Return
			'if there was a match on this node than set the value and end it
			CheckMe(src.Parent)
			'do this recursively till the end
			RunMe(src.Parent)
		End Sub
		''' <summary>
		''' if there is a match
		''' </summary>
		''' <param name = "src">given</param>
		Private Sub CheckMe(ByVal src As AddMembership)
			If src Is Nothing Then Exit Sub
			' Names are compared case-insensitively with the current culture. Only ancestors are
			' compared, never the proposed node itself.
			If src.DisName.ToLower(CultureInfo.CurrentCulture) <> ProposedMembership.DisName.ToLower(CultureInfo.CurrentCulture) Then Return
			'set true in the next upper recursive loop
			pIsLoop = True
		End Sub
#End Region
	End Class
End Namespace

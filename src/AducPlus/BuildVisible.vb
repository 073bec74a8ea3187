Namespace AducPlus
	''' <summary>
	''' Hides every control of one exact type in a control tree. A control whose Text is in the
	''' exclusion list stays visible.
	''' </summary>
	Public Class BuildVisible
		Dim strExcludeTexts() As String

		''' <summary>
		''' AritVisible: str as given exclusion, Int exlusion
		''' <param name = "sExclusionTexts">exclusiontexts</param>
		''' </summary>
		Sub New(ByVal sExclusionTexts() As String)
			strExcludeTexts = sExclusionTexts
		End Sub

		''' <summary>
		''' invisibilize the controls
		''' <param name = "sControl">control</param>
		''' <param name = "sType">the given type to execute MakeIvisible</param>
		''' </summary>
		Public Sub MakeInvisible(ByVal sControl As Control, ByVal sType As Type)
			' The recursion runs through DoInvisible, which handles a control's children before
			' the control itself. A subclass of sType is not hidden, because the type test is an
			' exact match.
			For Each c As Control In sControl.Controls
				DoInvisible(c, sType)
			Next
		End Sub

		''' <summary>
		''' invisibilize a control
		''' <param name = "c">control</param>
		''' <param name = "sType">the given type to execute MakeIvisible</param>
		''' </summary>
		Private Sub DoInvisible(ByVal c As Control, ByVal sType As Type)
			'first execute make invisible for the childs
			MakeInvisible(c, sType)
			'return if it is not of the given type
			If Not c.GetType Is sType Then Return
			'return if in the strExclude is in the name
			If strExcludeTexts.Contains(c.Text) Then Return
			'invisibilize
			c.Visible = False
		End Sub
	End Class
End Namespace

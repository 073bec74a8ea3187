Namespace AducPlus
''' <summary>
''' The window that saves the list view, tree view or drawing of the asking form as a bitmap. The
''' first option saves the control as it is shown, the second saves it fully expanded; Save hands
''' the choice to the control's SaveToBitmap.
''' </summary>
Public Class FormToBitmap
    Private SecondF As FormSecond

    Public Sub New(ByVal sForm As FormSecond)
        SecondF = sForm
    End Sub

    ''' <summary>
    ''' Saving as shown is the preset choice, so Save works without picking an option first.
    ''' </summary>
    Public Sub LoadToForm()
        SecondF.myRadioButton1.Checked = True
    End Sub
End Class
End Namespace

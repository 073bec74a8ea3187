Imports Localization

Namespace AducPlus
Public Class FormOutputBox

    Private MyForm As FormSecond
    Public Sub New(ByVal sForm As FormSecond)
        MyForm = sForm
    End Sub

    Public Sub LoadToForm()
        'Add items to myOutputBox
        AddToOutputBox()
    End Sub

    Private Sub AddToOutputBox()
        'Copy the values from the Main Form's Output Box
        If Not MyForm.FormType.TypeIsOutputboxAndCopy Then
            Exit Sub
        End If
        ' Copies only when the form type asks for it; otherwise the status label is left
        ' untouched.
        MyForm.myOutputBox2.Copy(Form1.cOutputBox)

        'Add an outputbox count to myToolStripStatusLabel1
        Helpers.GridHelpers.ToolStrip(MyForm.myOutputBox2.Items.Count - 2, MyForm.myToolStripStatusLabel1)
    End Sub

End Class
End Namespace

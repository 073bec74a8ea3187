Namespace AducPlus
''' <summary>
''' Grid column whose cells are myDataGridViewRichTextCell by default.
''' </summary>
Public Class myDataGridViewColumnRichText
    Inherits DataGridViewColumn
    Public Sub New()
        Me.CellTemplate = New myDataGridViewRichTextCell()
    End Sub

    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            ' Nothing is passed to the base. Any other cell whose type is not
            ' myDataGridViewRichTextCell or a type derived from it throws InvalidCastException.
            If value IsNot Nothing AndAlso _
                Not GetType(myDataGridViewRichTextCell).IsAssignableFrom(value.[GetType]()) Then
                Throw New InvalidCastException(Localization.InterfaceStrings.strFrInterfaceMustbeaDataGridViewRichTextCell)
            End If
            MyBase.CellTemplate = value
        End Set
    End Property
End Class
End Namespace

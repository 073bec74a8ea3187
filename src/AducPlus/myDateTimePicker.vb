' A DateTimePicker that reruns date filters on its owning FormSecond whenever its value changes,
' wrapping the work in CurSet(True) and CurSet(False). Form is resolved on first use from FindForm
' and cached.
Namespace AducPlus
Public Class myDateTimePicker
    Inherits DateTimePicker

    Public FScs As BuildControl
    Private fForm As FormSecond

    Public Sub New()
        FScs = New BuildControl(Me)
    End Sub

    Private Sub ValChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ValueChanged
        ' Reading Form performs the lookup; if the picker is not yet on a FormSecond, the change
        ' is ignored.
        If Form Is Nothing Then Exit Sub

        Form.CurSet(True)

        PerformsFiltersDateTimePickers()
        PerformsFilterdDatatPickersOnComputerFiltrredByDirectory()

        Form.CurSet(False)
    End Sub


    Private Sub PerformsFiltersDateTimePickers()
        ' fForm is non-null here because the Form getter filled it in ValChanged.
        If Not fForm.FormType.IsFilterOnObsolete Then Exit Sub
        fForm.FormFilterOnObsolete.DoDateTimePickers()
    End Sub
    Private Sub PerformsFilterdDatatPickersOnComputerFiltrredByDirectory()
        If Not fForm.FormType.IsFolder Then Exit Sub
        fForm.FormObsoleteDirectories.FilterFromDatePicker()
    End Sub

    Public Property Form() As FormSecond
        Get
            If fForm Is Nothing Then
                ' Only a found form is kept; a Nothing result is looked up again on the next read.
                fForm = CType(FindForm, FormSecond)
            End If
            Return fForm
        End Get
        Set(ByVal value As FormSecond)
            fForm = value
        End Set
    End Property
End Class
End Namespace

' Extends CheckedListBox so that changing the selected item on a FormSecond form refilters the ACL
' views. On add-process forms it reacts instead to the check states of the first three items. The
' owning form is resolved lazily through Form and cached in myForm, which the filter steps read
' directly after the handler has set it.
Imports System.Windows.Forms
Imports Localization

Namespace AducPlus
Public Class myCheckedListBox
    Inherits CheckedListBox

    Public ControlBuilder As BuildControl
    Private myForm As FormSecond
    ''' <summary>
    ''' IsShow, IsCopy and IsChange hold the last seen state of items 0 to 2, so the message or
    ''' sub-form for an item opens only when it goes from unchecked to checked. IntShowWindow
    ''' mirrors item 0 as 1 or 0.
    ''' </summary>
    Public IntShowWindow As Integer
    Public IsChange As Boolean
    Public IsCopy As Boolean
    Public IsPushToReg As Boolean
    Public IsShow As Boolean

    Public Sub New()

        'начальные настройки объекта
        ControlBuilder = New BuildControl(Me)

    End Sub

    ''' <summary>
    ''' Runs on SelectedIndexChanged, not ItemCheck, so check states are read as they stand when the
    ''' selection moves.
    ''' </summary>
    Private Sub myCheckedListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectedIndexChanged
        If Form Is Nothing Then Exit Sub

        Form.CurSet(True)

        UiGetFsAcls()
        UiGetAdAcls()

        UiShowCopyOptions()

        Form.CurSet(False)

    End Sub

    'ВСПОМОГАТЕЛЬНЫЕ ПРОЦЕДУРЫ
    Private Sub UiGetFsAcls()
        If Not myForm.FormType.IsGetFsAcls Then Exit Sub

        ' For a list control, Text is the selected item's text, which becomes the filter value.
        Form.FormGetFileSystemAcls.FilterOnCheckBoxes(Me.Text)
    End Sub

    Private Sub UiGetAdAcls()
        If Not myForm.FormType.IsGetAdAcls Then Exit Sub

        Form.FormGetActiveDirectoryAcls.FilterOnCheckBoxes(Me.Text)
    End Sub

    Private Sub UiShowCopyOptions()
        If Not Form.FormType.TypeIsEnterAndAddProcess Then Exit Sub

        ' Indices 0, 1 and 2 are read unconditionally, so the list needs at least three items on
        ' this form type.
        If Me.GetItemCheckState(0) = CheckState.Checked Then
            If Not IsShow Then
                Dim ask As New MessageAsker(Form)

                ask.AskMessageBox(InterfaceStrings.strFrInterfacewindowwillonlybeshown,
                                  InterfaceStrings2.strFrInterfaceInformation)
            End If
            IsShow = True
            IntShowWindow = 1
        Else
            IsShow = False
            IntShowWindow = 0
        End If

        If Me.GetItemCheckState(1) = CheckState.Checked Then
            If Not IsCopy Then
                ' Each time item 1 becomes checked, a new FormSecond is built with this form as
                ' its argument.
                Dim myformok As New FormSecond(Form)
                myformok.BuildForm(PrimaryStrings.Text236)
            End If
            IsCopy = True
        Else
            IsCopy = False
        End If

        If Me.GetItemCheckState(2) = CheckState.Checked Then
            If Not IsChange Then
                Dim myformok As New FormSecond(Form)
                myformok.BuildForm(PrimaryStrings.Text250)
            End If
            IsChange = True
        Else
            IsChange = False
        End If
    End Sub

    'ДРУГОЕ
    'ссылка на форму объект находится в форме
    Public Property Form() As AducPlus.FormSecond
        Get
            If myForm Is Nothing Then myForm = Me.FindForm
            Return myForm
        End Get
        Set(ByVal value As AducPlus.FormSecond)
            myForm = value
        End Set
    End Property

End Class
End Namespace

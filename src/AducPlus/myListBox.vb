Namespace AducPlus
Public Class myListBox
    Inherits ListBox

    Public FScs As New BuildControl(Me)
    Public ControlBuilder As BuildControl = FScs
    Public Builder As BuildControl = FScs
    Private myForm_ As FormSecond

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reaction depends on the form type: a settings form enables a button, and a filter form
    ''' passes the click on.
    ''' </summary>
    Private Sub SelectedIndexChangedEv( _
                    ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles MyBase.SelectedIndexChanged


        If Form Is Nothing Then Exit Sub

        ' myForm_ is set at this point because the Form getter has just filled it.
        If myForm_.FormType.TypeIsSettingsAndSettings Then

            myForm_.myButton5.Enabled = True

        ElseIf myForm_.FormType.TypeIsFilterAndExtendfilter Then

            myForm_.FormFilterRemote.ListboxClick(myForm_)
        End If
    End Sub

    ''' <summary>
    ''' A double click opens the item in whichever form type hosts the list. Other form types ignore
    ''' it.
    ''' </summary>
    Private Sub MouseDoubleClickEv( _
                    ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.MouseEventArgs) _
                    Handles MyBase.MouseDoubleClick


        If Form Is Nothing Then Exit Sub

        If myForm_.FormType.IsHelp Then

            myForm_.FormHelp.DisplaySearchTopic()

        ElseIf myForm_.FormType.TypeIsColumnsAndFindAdColumn Then

            myForm_.FormFindAdColumn.lBoxDoubleClick()

        ElseIf myForm_.FormType.IsRemoteControl Then

            myForm_.FormRemoteDesktopStart.lBoxDoubleClick()

        End If
    End Sub

    Public Property Form() As FormSecond
        Get
            If myForm_ Is Nothing Then
                myForm_ = Me.FindForm()
            End If
            Return myForm_
        End Get
        Set(ByVal value As FormSecond)
            If value Is Nothing Then
                value = Me.FindForm()
            End If

            myForm_ = value
        End Set
    End Property

End Class
End Namespace

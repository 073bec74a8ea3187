' Completes a drop on the draw box. It acts only when the drop arrives with the Move effect,
' stores the membership the draw box reports, opens a FormSecond view for each matching form type,
' and then clears the Ctrl flag. Errors go to ErrControl.
Imports System

Namespace AducPlus
Public Class DrawBoxEventDragDrop
    Private _FormDrawBox As myDrawBox
    Public Membership As DrawAddMembership
    Public Sub New(ByVal sDrawBox As myDrawBox)
        _FormDrawBox = sDrawBox
    End Sub
    Public Sub DoEvent(ByVal sE As DragEventArgs)
        Try
            If LeftMouse(sE) = True Then Return
            Membership = _FormDrawBox.DrawnMembership.DrawData
            DoMemberofsForm()
            DoMembersForm()
            _FormDrawBox.IsControlPressed = False
        Catch ex As Exception
            Dim objErc As New ErrControl(ex)
            objErc.FormErCon()
        End Try
    End Sub
#Region "Do Form"
    Private Sub DoMemberofsForm()
        If _FormDrawBox.Form.FormType.TypeIsDrawAndMemberOfs = False Then Exit Sub
        Dim objForm As New FormSecond(_FormDrawBox.Form)
        objForm.BuildForm(Localization.PrimaryStrings.Text315)
    End Sub
    Private Sub DoMembersForm()
        ' Either of the two member form types opens the Text316 view; when neither is set, the
        ' method returns without doing anything.
        If (_FormDrawBox.Form.FormType.TypeIsDrawAndmembers Or _FormDrawBox.Form.FormType.TypeIsDrawAndmembersIncFDomains) = False Then Exit Sub
        Dim objForm As New FormSecond(_FormDrawBox.Form)
        objForm.BuildForm(Localization.PrimaryStrings.Text316)
    End Sub
#End Region
#Region "Helper"
    ''' <summary>
    ''' Returns True to abort when the effect is anything other than Move; for Move it returns
    ''' Nothing, which converts to False here.
    ''' </summary>
    Private Function LeftMouse(ByVal sA As DragEventArgs) As Boolean
        If sA.Effect = DragDropEffects.Move = True Then
            Return Nothing
        Else
            Return True
        End If
    End Function
#End Region
End Class
End Namespace

' Extends ArrayList so that each Add enables a toolbar button and updates a shared numeric bound,
' both chosen by the list's name. Add raises ItemAdded synchronously, and the class handles its
' own event. A name matching one label drives the back path and another drives the rollback path.
' Any other name gets only the plain add.
Imports Localization

Namespace AducPlus
Public Class myArraylist
    Inherits ArrayList

    Private msArName As String

    Public Sub New(ByVal strName As String)
        msArName = strName
    End Sub

    ''' <summary>
    ''' The handler runs before Add returns and catches its own errors, so callers still get the
    ''' index of the new item.
    ''' </summary>
    Public Overloads Overrides Function Add(ByVal sValue As Object) As Integer
        Dim I As Integer = MyBase.Add(sValue)
        RaiseEvent ItemAdded()
        Return I
    End Function

    Public Event ItemAdded()

    'ItemAdded
    Private Sub myArayList_ItemAdded() Handles Me.ItemAdded
        Try
            If msArName = LabelStrings.LabelText078 Then
                'back
                Me.IBack()
                ' Set after the button step. For example, a third item gives Count 3 and
                ' ValueLowerA 2.
                NumericLimits.ValueLowerA = Me.Count - 1
            ElseIf msArName = LabelStrings.LabelText079 Then
                'rollback
                Me.iRoll()
                ' Here the bound equals the new Count, one higher than the back path would set.
                NumericLimits.ValueUpperA = Me.Count
            End If
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try
    End Sub


#Region "Back RollBack"

    Private Sub IBack()
        Try
            ' The back button is enabled only once the list holds at least two entries.
            If Me.Count < 2 Then Return

            ' VB names are case-insensitive, so this call reaches iBack_iok.
            Me.iback_iok()
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try
    End Sub

    Private Sub iBack_iok()
        Try
            ' Finds the button by its tooltip text, enables the first match and stops. If nothing
            ' matches, the toolbar is left unchanged.
            For Each obj As Object In Helpers.AppHelper.Form.myToolStrip1.Items
                If obj.GetType Is GetType(ToolStripButton) Then
                    Dim b As ToolStripButton = CType(obj, ToolStripButton)
                    If b.ToolTipText = MenuText.strFrMenuBack Then
                        b.Enabled = True
                        Return
                    End If
                End If
            Next
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try

    End Sub

    Private Sub iRoll()
        Try
            If Me.Count < 1 Then Return
            Me.iroll_iok()
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try
    End Sub

    Private Sub iRoll_iok()
        Try
            ' When rollback is disabled by setting, the button is left as it is.
            If Helpers.AppHelper.SettingDisableRollBack = True Then Return
            For Each obj As Object In Helpers.AppHelper.Form.myToolStrip1.Items
                If obj.GetType Is GetType(ToolStripButton) Then
                    Dim b As ToolStripButton = CType(obj, ToolStripButton)
                    If b.ToolTipText = MenuText.strFrMenuRollBack Then
                        b.Enabled = True
                        Return
                    End If
                End If
            Next
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try

    End Sub
#End Region

End Class
End Namespace

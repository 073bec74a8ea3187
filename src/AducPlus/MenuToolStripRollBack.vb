' Moves a cursor, NumericLimits.ValueUpperA, back and forth over the AddRollBack entries in
' ListCaches.IxaList, marking entries IsDone as the cursor passes below them. Each step publishes
' the chosen entry in UiControls.RollBackForm, builds a new FormSecond, and updates ToolButton4
' (roll back) and ToolButton5 (undo roll back). If RollbackFlags.FormSecondRollBack_bol is True
' after the form is built, the opposite getter reverts the step and the buttons are set back.
Imports Localization

Namespace AducPlus
Public Class MenuToolStripRollBack
    Private m_FormSecond As FormSecond

    Public Sub New(sForm As FormSecond)
        m_FormSecond = sForm
    End Sub

    Public Sub RollBack()
        If Not UiControls.ToolButton4.Enabled Then Exit Sub
        Dim tAddRollBack As AddRollBack = GetRollBackaAdRollBack()
        If tAddRollBack Is Nothing Then Exit Sub
        ' Cleared before BuildForm so that only a True set during this form's run triggers the
        ' revert below.
        RollbackFlags.FormSecondRollBack_bol = False
        Dim tFormSecond As New FormSecond(m_FormSecond)
        tFormSecond.BuildForm(PrimaryStrings.Text239)
        ActivateUndoRollbackButton()
        DeActivateRollBackButton()
        If Not RollbackFlags.FormSecondRollBack_bol Then Exit Sub
        RollbackFlags.FormSecondRollBack_bol = False
        tAddRollBack = GetUndoRollBackAddRollBack()
        ActivateRollBackButton()
        DeActivateUndoRollbackButton()
    End Sub

    ''' <summary>
    ''' Moves the cursor down past one entry and returns it: with Count 3 and cursor 3 it returns
    ''' IxaList(2), sets the cursor to 2 and marks it IsDone; at cursor 0 it returns Nothing and
    ''' publishes nothing.
    ''' </summary>
    Private Function GetRollBackaAdRollBack() As AddRollBack
        Dim tAddRollBack As AddRollBack = Nothing
        Try
            If NumericLimits.ValueUpperA <= 0 Then Exit Function
            tAddRollBack = ListCaches.IxaList(NumericLimits.ValueUpperA - 1)
            UiControls.RollBackForm = tAddRollBack
            NumericLimits.ValueUpperA = NumericLimits.ValueUpperA - 1
            tAddRollBack.IsDone = True
        Catch ex As Exception
            Dim CErr = New ErrControl(ex)
            CErr.FormErCon()
        End Try
        Return tAddRollBack
    End Function

    ''' <summary>
    ''' Enabling is skipped when the app is not enabled or rollback is turned off in settings; the
    ''' disabling helpers have no such checks.
    ''' </summary>
    Public Sub ActivateUndoRollbackButton()
        If m_FormSecond.myToolStrip1 Is Nothing Then Exit Sub
        If Not Helpers.AppHelper.IsEnableApp Then Exit Sub
        If Helpers.AppHelper.SettingDisableRollBack Then Exit Sub
        UiControls.ToolButton5.Enabled = True
    End Sub

    Public Sub DeActivateRollBackButton()
        If m_FormSecond.myToolStrip1 Is Nothing Then Exit Sub
        If NumericLimits.ValueUpperA = 0 Then UiControls.ToolButton4.Enabled = False
    End Sub

    Public Sub UndoRollBack()
        If Not UiControls.ToolButton5.Enabled Then Exit Sub
        Dim tAddRollBack As AddRollBack = GetUndoRollBackAddRollBack()
        If tAddRollBack Is Nothing Then Exit Sub
        RollbackFlags.FormSecondRollBack_bol = False
        Dim tFormSecond As New FormSecond(m_FormSecond)
        tFormSecond.BuildForm(PrimaryStrings.Text238)
        ActivateRollBackButton()
        DeActivateUndoRollbackButton()
        If Not RollbackFlags.FormSecondRollBack_bol Then Exit Sub
        RollbackFlags.FormSecondRollBack_bol = False
        tAddRollBack = GetRollBackaAdRollBack()
        ActivateUndoRollbackButton()
        DeActivateRollBackButton()
    End Sub

    ''' <summary>
    ''' Inverse of GetRollBackaAdRollBack: after the example there it returns IxaList(2) again, sets
    ''' the cursor to 3 and clears IsDone. DeActivateUndoRollbackButton then disables ToolButton5
    ''' because 3 = Count.
    ''' </summary>
    Private Function GetUndoRollBackAddRollBack() As AddRollBack
        Dim tAddRollBack As AddRollBack = Nothing
        Try
            If NumericLimits.ValueUpperA >= ListCaches.IxaList.Count Then Exit Function
            tAddRollBack = ListCaches.IxaList(NumericLimits.ValueUpperA)
            UiControls.RollBackForm = tAddRollBack
            NumericLimits.ValueUpperA = NumericLimits.ValueUpperA + 1
            tAddRollBack.IsDone = False
        Catch ex As Exception
            Dim CErr = New ErrControl(ex)
            CErr.FormErCon()
        End Try
        Return tAddRollBack
    End Function

    Public Sub ActivateRollBackButton()
        If m_FormSecond.myToolStrip1 Is Nothing Then Exit Sub
        If Not Helpers.AppHelper.IsEnableApp Then Exit Sub
        If Helpers.AppHelper.SettingDisableRollBack Then Exit Sub
        UiControls.ToolButton4.Enabled = True
    End Sub

    Public Sub DeActivateUndoRollbackButton()
        If m_FormSecond.myToolStrip1 Is Nothing Then Exit Sub
        If NumericLimits.ValueUpperA = ListCaches.IxaList.Count Then UiControls.ToolButton5.Enabled = False
    End Sub

End Class
End Namespace

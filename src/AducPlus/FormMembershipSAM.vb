' Loads and saves the local SAM members or group list of one object in the second form, with
' FormType choosing between the members and memberOf properties. LoadProps fills the list view
' between BeginUpdate and EndUpdate. SetCurrentRow stores the asking form's grid row so that a
' later save can write the new membership text back into it. Adding opens a further FormSecond,
' and removing only edits the list view. The save methods pass that list view to
' FormRemoteSam.ChangeMembership.
Imports Localization

Namespace AducPlus
Public Class FormMembershipSAM
    Private myFormSecond As FormSecond
    Public Sub New(ByVal sForm As FormSecond)
        MyBase.New()
        myFormSecond = sForm
    End Sub
    ''' <summary>
    ''' The Finally block runs FinishLoadProps, which closes the BeginUpdate opened by
    ''' PrepareListview and refreshes the status label even after an error.
    ''' </summary>
    Public Sub LoadProps()
        Try
            AdjustSettings()
            SetCurrentRow()
            PrepareListview()
            MembersSamAdd()
            GroupsSamAdd()
            Exit Sub
        Catch ex As Exception
            Dim errorHandler As New ErrControl(ex)
            errorHandler.FormErCon()
            Exit Sub
        Finally
            FinishLoadProps()
        End Try
    End Sub
    Private Sub SetCurrentRow()
        myFormSecond.CurrentRow = CType(myFormSecond.AskingForm.myDataGridView1.CurrentRow, _
                                                 myDataGridViewRow)
    End Sub
    Private Sub PrepareListview()
        myFormSecond.myLabel1.Visible = False
        myFormSecond.myLabel2.Visible = False
        myFormSecond.myButton6.Visible = False
        myFormSecond.myListView1.BeginUpdate()
    End Sub
    Private Sub MembersSamAdd()
        If Not myFormSecond.FormType.TypeIsMembershipSamAndMembers Then Exit Sub
        SamLoadListView(New AddProp(LocalizedStrings.strFrSamMembers))
    End Sub
    Private Sub GroupsSamAdd()
        If Not myFormSecond.FormType.TypeIsMembershipSamAndGroups Then Exit Sub
        SamLoadListView(New AddProp(LocalizedStrings.strFrSamMemberOf))
    End Sub
    Private Sub SamLoadListView(ByVal propToAdd As AddProp)
        myFormSecond.FormRemoteSam.MembersAddItems(myFormSecond.InheritedItem, myFormSecond.myListView1, propToAdd.PropName)
    End Sub
    Private Sub FinishLoadProps()
        myFormSecond.myListView1.ChangeAdNameColumn()
        myFormSecond.myListView1.EndUpdate()
        Call Helpers.ToPageHelper.ToolStrip(myFormSecond.myListView1, myFormSecond.myToolStripStatusLabel1)
    End Sub
    ''' <summary>
    ''' ReturnifNotFocused closes the form without saving when myButton5 is disabled, which
    ''' AdjustSettings does when the remote-edit setting is on. Finish runs in each save's Finally
    ''' and again here, so an OK that reaches the saves runs it three times.
    ''' </summary>
    Public Sub DoPropertiesOk()
        Try
            If ReturnifNotFocused() Then Exit Sub
            GroupsSamSave()
            MembersSamSave()
            myFormSecond.Close()
            Exit Sub
        Catch ex As Exception
            Dim errorHandler As New ErrControl(ex)
            errorHandler.FormErCon()
            Exit Sub
        Finally
            Dim finishas As New Finish()
            finishas.DoFinish()
        End Try
    End Sub
    ''' <summary>
    ''' Saves the same way as OK, but keeps the form open and skips the myButton5 check.
    ''' </summary>
    Public Sub DoPropertiesApply()
        Try
            GroupsSamSave()
            MembersSamSave()
            Exit Sub
        Catch ex As Exception
            Dim errorHandler As New ErrControl(ex)
            errorHandler.FormErCon()
            Exit Sub
        Finally
            Dim finishas As New Finish()
            finishas.DoFinish()
        End Try
    End Sub
    ''' <summary>
    ''' Runs for the members form type and writes the members property. When ChangeMembership
    ''' returns False, the grid row is left unchanged.
    ''' </summary>
    Private Sub GroupsSamSave()
        Try
            If Not myFormSecond.FormType.TypeIsMembershipSamAndMembers Then Exit Sub
            Dim impItem As myListViewItem = myFormSecond.AskingForm.InheritedItem
            If Not myFormSecond.FormRemoteSam.ChangeMembership(myFormSecond.myListView1, LocalizedStrings.strFrSamMembers) Then
                Exit Sub
            End If
            ' The text is read back from the asking form's item rather than built from the list
            ' view, and the same string then goes into cell 1, CachedValue and Text.
            Dim str As String = myFormSecond.FormRemoteSam.MembershipToString(impItem, LocalizedStrings.strFrSamMembers)
            myFormSecond.CurrentRow.Cells.Item(1).Value = str
            myFormSecond.CurrentRow.CachedValue = str
            myFormSecond.CurrentRow.Text = str
            Exit Sub
        Catch ex As Exception
            Dim errorHandler As New ErrControl(ex)
            errorHandler.FormErCon()
            Exit Sub
        Finally
            Call Helpers.ToPageHelper.ToolStrip(myFormSecond.myListView1, myFormSecond.myToolStripStatusLabel1)
            Dim endprop As New Finish()
            endprop.DoFinish()
        End Try
    End Sub
    ''' <summary>
    ''' Same as GroupsSamSave, for the groups form type and the memberOf property.
    ''' </summary>
    Private Sub MembersSamSave()
        Try
            If Not myFormSecond.FormType.TypeIsMembershipSamAndGroups Then Exit Sub
            Dim impItem As myListViewItem = myFormSecond.AskingForm.InheritedItem
            If Not myFormSecond.FormRemoteSam.ChangeMembership(myFormSecond.myListView1, LocalizedStrings.strFrSamMemberOf) Then
                Exit Sub
            End If
            Dim str As String = myFormSecond.FormRemoteSam.MembershipToString(impItem, LocalizedStrings.strFrSamMemberOf)
            myFormSecond.CurrentRow.Cells.Item(1).Value = str
            myFormSecond.CurrentRow.CachedValue = str
            myFormSecond.CurrentRow.Text = str
            Exit Sub
        Catch ex As Exception
            Dim errorHandler As New ErrControl(ex)
            errorHandler.FormErCon()
            Exit Sub
        Finally
            Call Helpers.ToPageHelper.ToolStrip(myFormSecond.myListView1, myFormSecond.myToolStripStatusLabel1)
            Dim endprop As New Finish()
            endprop.DoFinish()
        End Try
    End Sub
    Public Sub DoAddMembers()
        AdjustSettings()
        AddObjects()
    End Sub
    ''' <summary>
    ''' Opens a child FormSecond that takes this form. The members type builds it with Text281, and
    ''' any other type with Text282.
    ''' </summary>
    Private Sub AddObjects()
        If myFormSecond.FormType.TypeIsMembershipSamAndMembers Then
            Dim addObjectsToSamMembers As New FormSecond(myFormSecond)
            addObjectsToSamMembers.BuildForm(PrimaryStrings.Text281)
            Exit Sub
        End If
        Dim addObjectsToSamGroups As New FormSecond(myFormSecond)
        addObjectsToSamGroups.BuildForm(PrimaryStrings.Text282)
    End Sub
    Public Sub DoCheckRemoveMembers()
        AdjustSettings()
        RemoveMembers()
    End Sub
    ''' <summary>
    ''' Only removes rows from the list view; nothing is written until a save passes the list to
    ''' ChangeMembership.
    ''' </summary>
    Private Sub RemoveMembers()
        Dim litem As myListViewItem
        For Each litem In myFormSecond.myListView1.SelectedItems
            myFormSecond.myListView1.Items.Remove(litem)
        Next
    End Sub
    ''' <summary>
    ''' Disables myButton3 and myButton5 when the setting is on. Nothing here enables them again.
    ''' </summary>
    Private Sub AdjustSettings()
        If Not Helpers.AppHelper.SettingDisableToRemoteUsersandGroups Then
            Exit Sub
        End If
        myFormSecond.myButton3.Enabled = False
        myFormSecond.myButton5.Enabled = False
    End Sub
    ''' <summary>
    ''' Returns True after closing the form when myButton5 is disabled; otherwise it returns False
    ''' through Exit Function.
    ''' </summary>
    Private Function ReturnifNotFocused() As Boolean
        If myFormSecond.myButton5.Enabled Then Exit Function
        myFormSecond.Close()
        Return True
    End Function
End Class
End Namespace

' Refreshes the contents of a FormSecond window according to its form type. RefreshMe calls
' CurSet(True), then runs six refresh routines in a fixed order. Each routine checks one FormType
' flag and returns at once unless it matches, so the form's type decides which of them does any
' work. An exception stops the remaining routines and is handed to ErrControl. The Finally block
' always calls CurSet(False) to undo the first call.
Namespace AducPlus
Public Class MenuRefreshMe
    ''' <summary>
    ''' Form whose lists, tree node and status label the routines read and rewrite; it is set once
    ''' in the constructor.
    ''' </summary>
    Private myForm As FormSecond

    Public Sub New(ByVal sForm As FormSecond)
        myForm = sForm
    End Sub

    Public Sub RefreshMe()
        Try
            ' Paired with CurSet(False) in Finally, so this state is reversed even when a refresh
            ' throws.
            myForm.CurSet(True)

            RefreshADUCandPublicFolders()

            RefreshSearch()

            RefreshEventLogAndAllLogs()

            RefreshFormService()

            RefreshTaskList()

            RefreshTwoLists()

        Catch ex As Exception
            ' Код обработки ошибки
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        Finally

            myForm.CurSet(False)

        End Try
    End Sub

    'ADUC and Public Folders
    Private Sub RefreshADUCandPublicFolders()
        'проверяем что форма - ToolStripMenuItem "ADUC - Пользователи зарегистрированные в домене"

        If Not myForm.FormType.TypeIsToolAduc Then Return

        ' Both the list and PublicNode's child nodes are emptied before ADChildren repopulates
        ' them starting from PublicNode.
        myForm.myListView1.Items.Clear()
        myForm.PublicNode.Nodes.Clear()

        Dim myChildren As New ADChildren(myForm.PublicNode)
        myChildren.AllChildren(myForm.myListView1, myForm.myToolStripStatusLabel1)
    End Sub

    Private Sub RefreshSearch()

        If Not myForm.FormType.IsListAll Then Return

        ' The branches are tested in order and at most one runs. Each clears myListView1 and fills
        ' it from InheritedItem.AdsPath: the first three through ADFind with different query
        ' strings, the last through ADChildren.
        If myForm.FormType.TypeIsListAllAndPrinters Then

            'очищаем панель
            myForm.myListView1.Items.Clear()
            'проверяем что форма - ToolStripMenuItem "Принтеры зарегистрированные в домене"
            Dim myfind As New ADFind(myForm.InheritedItem.AdsPath, Localization.StringTableTwo.Message11, String.Empty, String.Empty, False, True)
            myfind.FindAllAddItems(myForm.myListView1, True)

        ElseIf myForm.FormType.TypeIsListAllAndPolicies Then
            'очищаем панель
            myForm.myListView1.Items.Clear()
            'проверяем что форма - ToolStripMenuItem "Групповые политики"
            Dim myfind As New ADFind(myForm.InheritedItem.AdsPath, Localization.StringTableTwo.Message22, String.Empty, String.Empty, False, True)
            myfind.FindAllAddItems(myForm.myListView1, True)

        ElseIf myForm.FormType.TypeIsListAllAndList Then
            'очищаем панель
            myForm.myListView1.Items.Clear()

            ' Unlike the printer and policy searches, this one also passes the operating-system
            ' and server strings as the third and fourth ADFind arguments.
            Dim myfind As New ADFind(myForm.InheritedItem.AdsPath, Localization.StringTableTwo.Message04, Localization.LocalizedStrings.strFrOperatingSystem, Localization.LocalizedStrings.strFrServer, False, True) 'проверяем что форма - ToolStripMenuItem "Компьютеры зарегистрированные в домене"

            myfind.FindAllAddItems(myForm.myListView1, True)

        ElseIf myForm.FormType.TypeIsListAllAndNewWindow Then
            'ADChildren
            'очищаем панель
            myForm.myListView1.Items.Clear()

            Dim myChildren As New ADChildren(myForm.InheritedItem.AdsPath)
            myChildren.LviewChildren(myForm.myListView1, myForm.myToolStripStatusLabel1)

        End If

    End Sub

    'EventLog and All Logs
    Private Sub RefreshEventLogAndAllLogs()
        If Not myForm.FormType.TypeIsEventviewerAndAll Then Return

        ' Refresh repaints the emptied list before EventViewer adds entries using the
        ' SettingEventComputer setting.
        myForm.myListView1.Items.Clear()
        myForm.myListView1.Refresh()

        Dim myEvent As New EventViewer(myForm)

        myEvent.AddItems(Localization.Helpers.AppHelper.SettingEventComputer)

    End Sub

    Private Sub RefreshFormService()
        If Not myForm.FormType.IsService Then Return
        ' Service and process-history forms delegate to their own child objects instead of
        ' clearing lists here.
        myForm.FormService.Refresh()
    End Sub

    Private Sub RefreshTaskList()
        If Not myForm.FormType.TypeIsRemoteAndProcessHistory Then Return
        myForm.FormProcess.LoadHistory(myForm)
    End Sub

    Private Sub RefreshTwoLists()

        If Not myForm.FormType.IsTwoLists Then Return

        ' Both lists are emptied before DoThreads is started on this form.
        myForm.myListView1.Items.Clear()
        myForm.myListView2.Items.Clear()
        Dim thrRun As New ThreadRun(myForm)
        thrRun.DoThreads()
    End Sub

End Class
End Namespace

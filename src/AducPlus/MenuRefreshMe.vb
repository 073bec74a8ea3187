Namespace AducPlus
Public Class MenuRefreshMe
    Private fis As FormSecond

    Public Sub New(ByVal sForm As FormSecond)
        fis = sForm
    End Sub

    ''' <summary>
    ''' Each Refresh step checks the form's kind and returns early, so only the matching view
    ''' reloads. An exception in any step skips all later steps.
    ''' </summary>
    Public Sub RefreshMe()
        Try
            fis.CurSet(True)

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

            ' This is in Finally so the busy cursor is cleared even when a reload fails.
            fis.CurSet(False)

        End Try
    End Sub

    'ADUC and Public Folders
    Private Sub RefreshADUCandPublicFolders()
        'проверяем что форма - ToolStripMenuItem "ADUC - Пользователи зарегистрированные в домене"

        If Not fis.FormType.TypeIsToolAduc Then Return

        ' The list and the tree node are both emptied first so that reloading children does not
        ' append duplicates.
        fis.myListView1.Items.Clear()
        fis.PublicNode.Nodes.Clear()

        Dim myChildren As New ADChildren(fis.PublicNode)
        myChildren.AllChildren(fis.myListView1, fis.myToolStripStatusLabel1)
    End Sub

    Private Sub RefreshSearch()

        If Not fis.FormType.IsListAll Then Return

        ' Only one branch runs. A list-all form that matches none of them keeps its current items,
        ' because each branch does its own clearing.
        If fis.FormType.TypeIsListAllAndPrinters Then

            'очищаем панель
            fis.myListView1.Items.Clear()
            'проверяем что форма - ToolStripMenuItem "Принтеры зарегистрированные в домене"
            Dim myfind As New ADFind(fis.InheritedItem.AdsPath, Localization.StringTableTwo.Message11, String.Empty, String.Empty, False, True)
            myfind.FindAllAddItems(fis.myListView1, True)

        ElseIf fis.FormType.TypeIsListAllAndPolicies Then
            'очищаем панель
            fis.myListView1.Items.Clear()
            'проверяем что форма - ToolStripMenuItem "Групповые политики"
            Dim myfind As New ADFind(fis.InheritedItem.AdsPath, Localization.StringTableTwo.Message22, String.Empty, String.Empty, False, True)
            myfind.FindAllAddItems(fis.myListView1, True)

        ElseIf fis.FormType.TypeIsListAllAndList Then
            'очищаем панель
            fis.myListView1.Items.Clear()

            Dim myfind As New ADFind(fis.InheritedItem.AdsPath, Localization.StringTableTwo.Message04, Localization.LocalizedStrings.strFrOperatingSystem, Localization.LocalizedStrings.strFrServer, False, True) 'проверяем что форма - ToolStripMenuItem "Компьютеры зарегистрированные в домене"

            myfind.FindAllAddItems(fis.myListView1, True)

        ElseIf fis.FormType.TypeIsListAllAndNewWindow Then
            'ADChildren
            'очищаем панель
            fis.myListView1.Items.Clear()

            Dim myChildren As New ADChildren(fis.InheritedItem.AdsPath)
            myChildren.LviewChildren(fis.myListView1, fis.myToolStripStatusLabel1)

        End If

    End Sub

    'EventLog and All Logs
    Private Sub RefreshEventLogAndAllLogs()
        If Not fis.FormType.TypeIsEventviewerAndAll Then Return

        fis.myListView1.Items.Clear()
        ' This forces an immediate repaint so the emptied list shows before the event log load
        ' starts.
        fis.myListView1.Refresh()

        Dim myEvent As New EventViewer(fis)

        myEvent.AddItems(Localization.Helpers.AppHelper.SettingEventComputer)

    End Sub

    Private Sub RefreshFormService()
        If Not fis.FormType.IsService Then Return
        fis.FormService.Refresh()
    End Sub

    Private Sub RefreshTaskList()
        If Not fis.FormType.TypeIsRemoteAndProcessHistory Then Return
        fis.FormProcess.LoadHistory(fis)
    End Sub

    Private Sub RefreshTwoLists()

        If Not fis.FormType.IsTwoLists Then Return

        ' Both lists are cleared here, before ThreadRun refills them.
        fis.myListView1.Items.Clear()
        fis.myListView2.Items.Clear()
        Dim thrRun As New ThreadRun(fis)
        thrRun.DoThreads()
    End Sub

End Class
End Namespace

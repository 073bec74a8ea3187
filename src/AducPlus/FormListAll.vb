' Fills a listing form with directory objects found under its InheritedItem AdsPath, the kind of
' listing being chosen by the form's FormType flags (servers, profiles, printers, policies,
' deleted objects, child objects or effective group memberships). LoadToForm shows the form and
' sets its wait state, after refusing the deleted-objects listing to users outside Domain Admins.
' StartThread hands the work to AllThreads, which calls RunThread on a worker. RunThreadCode fills
' the shared arrItems field, and the Finally passes it back so ArrarListIsCreated can add the
' rows, or show the matching nothing-found message, and clear the wait state.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Globalization

Namespace AducPlus
''' <summary>
''' Lists the objects found below the AdsPath of the form
''' </summary>
Public Class FormListAll

#Region " FIELDS "

    ''' <summary>
    ''' The listing form: its FormType picks which search runs, and its myListView1 receives the
    ''' results.
    ''' </summary>
    Private myFormMain As FormSecond
    ''' <summary>
    ''' Built on the worker thread and read afterwards by ArrarListIsCreated; directory searches
    ''' replace it, membership searches append to it.
    ''' </summary>
    Private arrItems As New System.Collections.ArrayList


#End Region

#Region " LOAD INIT "

    ''' <summary>
    ''' Set the Main form
    ''' </summary>
    ''' <param name="sForm"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal sForm As FormSecond)
        myFormMain = sForm
    End Sub

    ''' <summary>
    ''' This can be called from anywhere in 1 step, to List All
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadToForm()
        'Exit if you are trying to display the deleted objects without being in Domain Admins
        If FormLoadInit() = True Then Exit Sub

        'Show and show content
        FormShowAndContent()

    End Sub
    ''' <summary>
    ''' Sets properties for activating Form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FormShowAndContent()
        'Show the form and reset the cursors
        myFormMain.Show()
        myFormMain.Refresh()

        myFormMain.Cursor = Cursors.Default
        myFormMain.AskingForm.Cursor = Cursors.Default

        ' Marks the form busy until IsWaitFalse runs after the results arrive.
        myFormMain.IsWait = True
    End Sub

    ''' <summary>
    ''' Start a new thread to populate the listview
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StartThread()
        Try
            'Starts the AllThreads for the calling class
            'Tell system to create the thread
            Dim FSAllThreads As New AllThreads(myFormMain, AddressOf ArrarListIsCreated)
            FSAllThreads.Start()
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try

    End Sub
    ''' <summary>
    ''' Runs on the worker thread; the Finally returns arrItems even after an error, so the UI side
    ''' is notified either way.
    ''' </summary>
    Public Sub RunThread(ByVal FSAllThreads As AllThreads)
        Try
            'Run the RunThread Code as a new thread
            RunThreadCode()
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        Finally
            'Notifies the user, sends arrItems back to the 'Notifyuser' code
            FSAllThreads.NotifyUIarrItems(arrItems)
        End Try
    End Sub


#End Region

#Region " SEPERATE READING FROM NEW CODE WRITEING "

    ''' <summary>
    ''' Runs the search that matches the form type
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RunThreadCode()
        ' Every finder is called, and each returns at once unless its FormType flag is set; a
        ' directory search that runs after another replaces arrItems rather than adding to it.
        FindServers()
        FindProfiles()
        FindPrinters()
        FindEffectiveMemOf()
        FindEffectiveMem()
        FindEffectiveMemOfWithOrigin()
        FindDeletedObjects()
        FindNewWindow()
        FindPolicies()
    End Sub

    Private Sub FindServers()
        If myFormMain.FormType.TypeIsListAllAndList = False Then Exit Sub

        Dim LoadArr As ADFind = New ADFind(myFormMain.InheritedItem.AdsPath, Localization.StringTableTwo.Message04, Localization.LocalizedStrings.strFrOperatingSystem, Localization.LocalizedStrings.strFrServer, False, False)

        ' The result replaces arrItems.
        arrItems = LoadArr.FindAllRetItems(myFormMain.myListView1, True)
    End Sub
    Private Sub FindProfiles()
        If myFormMain.FormType.TypeIsListAllAndProfiles = False Then Exit Sub

        ' The filter joins the profile filter prefix with a lowercased config text;
        ' RemoveNonHelMakeProfiles then narrows the result further.
        Dim LoadArr As ADFind = New ADFind(myFormMain.InheritedItem.AdsPath, Localization.StringTableTwo.Message03, Localization.LocalizedStrings.strFrProfileData, (Localization.ControlNames.FilterBegin + Localization.Labels.FilterContainsAnd + Localization.ConfigTexts.ConfigTextSix.ToLower(CultureInfo.CurrentCulture)), False, False)

        arrItems = LoadArr.FindAllRetItems(myFormMain.myListView1, True)

        ' Narrowing runs on the worker thread, before the list is handed to the UI.
        RemoveNonHelMakeProfiles()
    End Sub

    Private Sub FindPrinters()
        If myFormMain.FormType.TypeIsListAllAndPrinters = False Then Exit Sub

        Dim LoadArr As ADFind = New ADFind(myFormMain.InheritedItem.AdsPath, Localization.StringTableTwo.Message11, String.Empty, String.Empty, False, False)

        arrItems = LoadArr.FindAllRetItems(myFormMain.myListView1, True)
    End Sub

    Private Sub FindEffectiveMemOf()
        If myFormMain.FormType.IsEffectiveMemOf = False Then Exit Sub

        Dim EffectiveMemberOfAdName As New ADEffMemberOf(myFormMain.InheritedItem.AdsPath)

        ' The two FormType flags select security and distribution memberships; rows are appended
        ' to arrItems.
        For Each tmpEntry As myListViewItem In EffectiveMemberOfAdName.EffectiveMemberOfAsItems(myFormMain.myListView1, myFormMain.FormType.TypeIsListAllAndEffSecMemOf, myFormMain.FormType.TypeIsListAllAndEffDisMemOf)
            arrItems.Add(tmpEntry)
        Next

    End Sub

    Private Sub FindEffectiveMem()
        If myFormMain.FormType.IsEffectiveMem = False Then Exit Sub

        Dim EffectiveMembers As New ADEffMember(myFormMain.InheritedItem.AdsPath)

        For Each tmpEntry As myListViewItem In EffectiveMembers.EffectiveMembersAsItems(myFormMain.myListView1, myFormMain.FormType.TypeIsListAllAndEffMemsInclude)
            arrItems.Add(tmpEntry)
        Next

    End Sub

    Private Sub FindEffectiveMemOfWithOrigin()
        If myFormMain.FormType.IsEffectiveMemOfWithOrigin = False Then Exit Sub

        Dim EffectiveMemberOfAdName As New ADEffMemberOf(myFormMain.InheritedItem.AdsPath)

        ' Each group yields a row for its Parent's AdsPath, with the group's AdName as an extra
        ' column.
        For Each OriginEfGroup As AddGroup In EffectiveMemberOfAdName(myFormMain.FormType.TypeIsListAllAndSecMemWithOrigin, myFormMain.FormType.TypeIsListAllAndDisMemWithOrigin)
            Dim ItemWithOrigin As myListViewItem = New ADEntry(OriginEfGroup.Parent.AdsPath).RetItem
            ItemWithOrigin.SubItems.Add(New mySubItem(OriginEfGroup.AdName))
            arrItems.Add(ItemWithOrigin)
        Next

    End Sub
    Private Sub FindDeletedObjects()
        If myFormMain.FormType.TypeIsListAllAndDelObject = False Then Exit Sub

        ' Reached only by Domain Admins, because FormLoadInit closes the form for anyone else.
        Dim LoadArr As ADFind = New ADFind(myFormMain.InheritedItem.AdsPath, Localization.StringTableTwo.Message30, Localization.LocalizedStrings.strFrIsDeleted, Localization.ConfigTexts.ConfigTextSix.ToUpper(CultureInfo.CurrentCulture), True, False)

        arrItems = LoadArr.FindAllRetItems(myFormMain.myListView1, False)
    End Sub

    Private Sub FindNewWindow()
        If myFormMain.FormType.TypeIsListAllAndNewWindow = False Then Exit Sub

        ' The list view is given the parent path before its children are loaded.
        myFormMain.myListView1.AdsPath = myFormMain.InheritedItem.AdsPath
        Dim PolicyLoad As New ADChildren(myFormMain.InheritedItem.AdsPath)

        arrItems = PolicyLoad.LviewReturnChildren(myFormMain.myListView1)

    End Sub

    Private Sub FindPolicies()
        If myFormMain.FormType.TypeIsListAllAndPolicies = False Then Exit Sub

        Dim LoadArr As ADFind = New ADFind(myFormMain.InheritedItem.AdsPath, Localization.StringTableTwo.Message22, String.Empty, String.Empty, False, False)

        arrItems = LoadArr.FindAllRetItems(myFormMain.myListView1, True)
    End Sub

#End Region

#Region " COMPLETE THREAD AND ASSIGN ITEMS "

    Private Sub ArrarListIsCreated(ByVal arrItems As System.Collections.ArrayList)
        Try
            ' Drops the results if the form was closed or interrupted while the worker ran; the
            ' Finally still updates the status label and clears the wait state.
            If Not IsNotWindowClosed() Then Exit Sub
            ' An empty result shows the nothing-found message instead of adding rows.
            If FoundItemsInAdArrayList() Then Exit Sub

            AddArrItemsToListView()
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        Finally
            DisplayToolStripStatus()
            IsWaitFalse()
        End Try
    End Sub

    Private Sub AddArrItemsToListView()
        Dim li As myListViewItem
        'Begin Updating and Adding: myListView
        Try
            ' BeginUpdate batches the additions; EndUpdate sits in the Finally so the view is not
            ' left frozen after an error.
            myFormMain.myListView1.BeginUpdate()
            For Each li In arrItems
                myFormMain.myListView1.Items.Add(li)
            Next li
            myFormMain.myListView1.ChangeAdNameColumn()
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        Finally
            'End Updating: myListView
            myFormMain.myListView1.EndUpdate()
        End Try

    End Sub
#End Region

#Region " LOAD TYPE PROFILES "

    Private Sub DisplayToolStripStatus()
        Localization.Helpers.GridHelpers.ToolStrip(myFormMain.myListView1, myFormMain.myToolStripStatusLabel1)
    End Sub

    ''' <summary>
    ''' Removes the profiles whose profile data does not hold the marker
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RemoveNonHelMakeProfiles()
        'Check all members in arrItems collection for profiles
        Dim i As Integer
        Try
            ' Walks backwards so removing an entry does not shift entries not yet visited: with 3
            ' entries, removing index 2 leaves indexes 1 and 0 in place.
            For i = arrItems.Count - 1 To 0 Step -1
                Dim liToTest As myListViewItem = CType(arrItems(i), myListViewItem)
                ' Each candidate is read again from the directory to get its profile data
                ' attribute.
                Dim newEntry As ADEntry = New ADEntry(liToTest.AdsPath)
                ' Both sides are lowercased in the current culture, so the marker matches
                ' regardless of case.
                If newEntry.RetAttrToString(Localization.LocalizedStrings.strFrProfileData).ToLower(CultureInfo.CurrentCulture).Contains(Localization.ObjectStateFlags.ProfileMarker.ToLower(CultureInfo.CurrentCulture)) = False Then
                    arrItems.Remove(liToTest)
                End If
            Next
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub

#End Region

#Region " MESSAGEBOX "

    Private Sub DisplayMsgNoServers()
        ' Each DisplayMsgNo method returns unless its own FormType flag is set, so
        ' FoundItemsInAdArrayList only shows messages for a flag that is set; membership and child
        ' listings get no message.
        If myFormMain.FormType.TypeIsListAllAndList = False Then Exit Sub

        Dim msgAsk As New MessageAsker(myFormMain)
        'Display a message to the user
        msgAsk.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceNoServersfoundwerefoundinpath(myFormMain.InheritedItem.AdsPath), Localization.InterfaceStrings2.strFrInterfaceInformation)
    End Sub
    Private Sub DisplayMsgNoProfiles()
        If myFormMain.FormType.TypeIsListAllAndProfiles = False Then Exit Sub

        Dim AskForm As MessageAsker = New MessageAsker(myFormMain)
        ' The profile message also names the product.
        AskForm.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceNoProfileswerefoundinpathMeFormInheritedItemAdsPath(Localization.Helpers.ToolsGeneralHelper.ProductName, myFormMain.InheritedItem.AdsPath), Localization.InterfaceStrings2.strFrInterfaceInformation)
    End Sub

    Private Sub DisplayMsgNoPrinters()
        If myFormMain.FormType.TypeIsListAllAndPrinters = False Then Exit Sub

        Dim msgAsk As New MessageAsker(myFormMain)
        'Display a message to the user
        msgAsk.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceNoPrinterswerefoundinpath(myFormMain.InheritedItem.AdsPath), Localization.InterfaceStrings2.strFrInterfaceInformation)
    End Sub

    Private Sub DisplayMsgNoPolicies()
        If myFormMain.FormType.TypeIsListAllAndPolicies = False Then Exit Sub

        Dim msgAsk As New MessageAsker(myFormMain)
        'Display a message to the user
        msgAsk.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceNoPolicieswerefoundinpath(myFormMain.InheritedItem.AdsPath), Localization.InterfaceStrings2.strFrInterfaceInformation)
    End Sub

    Private Sub DisplayMsgNoDeletedObjects()
        If myFormMain.FormType.TypeIsListAllAndDelObject = False Then Exit Sub

        Dim msgAsk As New MessageAsker(myFormMain)
        msgAsk.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceNoDeletedObjectswerefoundinpath(myFormMain.InheritedItem.AdsPath), Localization.InterfaceStrings2.strFrInterfaceInformation)
    End Sub

#End Region

#Region " INVALID "

    Private Function FormLoadInit() As Boolean
        'Returns true when the form has to be cancelled

        'Only deleted objects need checking
        If myFormMain.FormType.TypeIsListAllAndDelObject = False Then Exit Function

        ' Other listings, and members of Domain Admins, pass; otherwise the form is closed, a
        ' message shown, and True cancels LoadToForm.
        If Localization.Helpers.Delimiters.AppUser.IsMemberOfDomainAdmins = True Then Exit Function

        'User is not a member of Domain admins so cancel
        myFormMain.Close()
        Dim msgBox As MessageAsker = New MessageAsker(myFormMain)
        msgBox.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceConnectedtodomain, Localization.InterfaceStrings2.strFrInterfaceInformation)

        Return True
    End Function

    ''' <summary>
    ''' Returns true if nothing was found
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FoundItemsInAdArrayList() As Boolean
        'If ldap returns anything in the array list
        If arrItems.Count <> 0 Then Exit Function

        'No Items have been populated at this stage so display a message
        DisplayMsgNoServers()
        DisplayMsgNoProfiles()
        DisplayMsgNoPrinters()
        DisplayMsgNoPolicies()
        DisplayMsgNoDeletedObjects()

        Return True
    End Function

    Private Sub IsWaitFalse()
        ' Clears the wait state set in FormShowAndContent.
        myFormMain.IsWait = False
        myFormMain.StopWait()
    End Sub

    Private Function IsNotWindowClosed() As Boolean
        'Main Form has been closed
        If myFormMain Is Nothing Then Exit Function
        If myFormMain.IsDisposed Then Exit Function

        ' An interrupted form is treated like a closed one, so its results are dropped.
        If myFormMain.IsInterrupted Then Exit Function

        Return True
    End Function

#End Region

End Class
End Namespace

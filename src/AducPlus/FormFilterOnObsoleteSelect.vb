' Lets the user pick domain controllers for the owning FormFilterOnObsolete, reached through
' Form.FormFilterOnObsolete, whose mode flags and ArrServers list are the shared state. LoadForm
' fills the list view with the servers of the relevant domains, preselects items from the previous
' ArrServers and only then clears that list. ButtonOK rebuilds ArrServers by matching list items
' to servers on AdsPath: the selected items in selection mode, the unselected ones in except mode.
Imports Localization

Namespace AducPlus
Public Class FormFilterOnObsoleteSelect
    Inherits Object
    Public Form As FormSecond
    ''' <summary>
    ''' Domains whose servers are listed; filled by PassDomain and read by SetLabel1,
    ''' PassFromMainArrayList and the OK handlers.
    ''' </summary>
    Private MyAddDomain As New ArrayList()

    Public Sub New(ByVal sForm As FormSecond)
        Form = sForm
    End Sub

    ''' <summary>
    ''' Order matters: the list must be filled before preselection, and LoadDomainControllers clears
    ''' ArrServers only after LoadFromLastCollection has read it.
    ''' </summary>
    Public Sub LoadForm()
        LoadFromAddDomains()
        LoadFromLastCollection()
        LoadDomainControllers()

        Form.Show()
    End Sub

    Private Sub LoadDomainControllers()
        Try
            SetHeader()
            SetLabel1()
            ClearMainArrayList()
            SetToolStripLabel()

        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    Private Sub SetHeader()
        If Form.FormFilterOnObsolete.IsSelection = True Then
            Form.myGroupBox2.Text = InterfaceStrings2.strFrInterfaceThefollowingDomainControllers
        ElseIf Form.FormFilterOnObsolete.IsExcept = True Then
            Form.myGroupBox2.Text = InterfaceStrings2.strFrInterfaceAllexceptthefollowingDomainControllers
        End If
    End Sub

    Private Sub SetLabel1()
        ' Exactly one domain gives the single-domain text; any other count, zero included, goes as
        ' a number into the plural text.
        If MyAddDomain.Count() = 1 Then
            Form.myLabel1.Text = InterfaceStrings2.strFrInterfaceLoadedDomainControllersfromoneDomain
        Else
            Form.myLabel1.Text = InterfaceStrings2.strFrInterfaceLoadedDomainControllersfrommoreDomains(MyAddDomain.Count().ToString)
        End If
    End Sub

    Private Sub ClearMainArrayList()
        Form.FormFilterOnObsolete.ArrServers.Clear()
    End Sub

    Private Sub SetToolStripLabel()
        Helpers.ToPageHelper.ToolStrip(Form.myListView1, Form.myToolStripStatusLabel1)
    End Sub

#Region "LoadListView"
    Private Sub LoadFromLastCollection()
        Try
            SelectSomeDcs()
            ExceptSomeDcs()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' For each remembered server, selects the first list item with the same AdsPath.
    ''' </summary>
    Private Sub SelectSomeDcs()
        If Form.FormFilterOnObsolete.IsSelection = False Then Return

        For Each myServer As AddServer In Form.FormFilterOnObsolete.ArrServers
            For Each myItem As myListViewItem In Form.myListView1.Items
                If CheckListViewItem(myItem, myServer) = True Then
                    myItem.Selected = True
                    Exit For
                End If
            Next

        Next
    End Sub

    ''' <summary>
    ''' Each item is selected, then unselected on meeting a remembered server with its AdsPath.
    ''' Example: with A and B remembered, items A, B and C leave only C selected; with an empty list
    ''' the inner loop never runs and no item is changed.
    ''' </summary>
    Private Sub ExceptSomeDcs()
        If Form.FormFilterOnObsolete.IsExcept = False Then Return

        For Each myItem As myListViewItem In Form.myListView1.Items
            For Each myServer As AddServer In Form.FormFilterOnObsolete.ArrServers
                myItem.Selected = True
                If CheckListViewItem(myItem, myServer) = True Then
                    myItem.Selected = False
                    Exit For
                End If
            Next
        Next
    End Sub

    Private Function CheckListViewItem(ByVal myItem As myListViewItem, ByVal myServer As AddServer) As Boolean
        Return (myItem.AdsPath = myServer.lItem.AdsPath)
    End Function
#End Region

#Region "LoadFromMain"
    Private Sub LoadFromAddDomains()
        Try
            LoadFromMain()
            LoadFromMonitoring()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    Private Sub LoadFromMain()
        ' Outside the scan modes, the single domain of the form's inherited item is used with all
        ' its servers.
        If (Form.FormFilterOnObsolete.IsObsolete = False) And (Form.FormFilterOnObsolete.IsActive = False) Then Return
        PassDomain(Form.InheritedItem.AddDomain)
        PassAllServers(Form.InheritedItem.AddDomain)
    End Sub

    Private Sub LoadFromMonitoring()
        ' In the scan modes each distinct domain of the gathered thread items is added, then the
        ' servers of every domain in MyAddDomain are listed.
        If (Form.FormFilterOnObsolete.IsScanObsolete = False) And (Form.FormFilterOnObsolete.IsScanActive = False) Then Return
        PassFromThreadItems()
        PassFromMainArrayList()
    End Sub

    Private Sub PassFromThreadItems()
        For Each threadData As FilterAdData In Form.FormFilterOnObsolete.FilterAdProps.ArrThreadItems
            PassDomainFromThreadItem(threadData)
        Next

    End Sub

    Private Sub PassDomainFromThreadItem(ByVal threadData As FilterAdData)
        ' Domains are compared by DnsDomain, so each is added once here.
        If PassedDomain(threadData.lItem.AddDomain) Then Return
        PassDomain(threadData.lItem.AddDomain)
    End Sub

    Private Sub PassFromMainArrayList()
        For Each sADDomain As AddDomain In MyAddDomain
            PassAllServers(sADDomain)
        Next

    End Sub

    Private Sub PassDomain(ByVal sAddDomain As AddDomain)
        MyAddDomain.Add(sAddDomain)
    End Sub

    Private Sub PassAllServers(ByVal sAddDomain As AddDomain)
        For Each myServer As AddServer In sAddDomain.arrAddServers
            PassServer(myServer)
        Next

    End Sub

    ''' <summary>
    ''' A server that fails is reported, and the remaining servers are still listed.
    ''' </summary>
    Private Sub PassServer(ByVal sAddServer As AddServer)
        Try
            Dim myADListView As New ADListView(sAddServer.lItem.AdsPath, Form.myListView1)
            myADListView.AddItem()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

#End Region

#Region "ButtonOK"
    ''' <summary>
    ''' In selection mode, OK with nothing selected returns without closing; otherwise ArrServers is
    ''' rebuilt and the form closes.
    ''' </summary>
    Public Sub ButtonOK()
        If ExitIfTrue() = True Then Return
        LoadFormToCollection()
        Form.Close()
    End Sub

    Private Sub LoadFormToCollection()
        Try
            LoadSelectedToCollection()
            LoadNotSelectedToCollection()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    Private Sub LoadSelectedToCollection()
        If Form.FormFilterOnObsolete.IsSelection = False Then Return

        ' Exit For leaves only the server loop of the current domain; the domain loop goes on.
        For Each myItem As myListViewItem In Form.myListView1.SelectedItems
            For Each myADDomain As AddDomain In MyAddDomain
                For Each myServer As AddServer In myADDomain.arrAddServers
                    If PassListViewItem(myItem, myServer) = True Then
                        Exit For
                    End If
                Next
            Next
        Next
    End Sub

    Private Sub LoadNotSelectedToCollection()
        If Form.FormFilterOnObsolete.IsExcept = False Then Return

        ' In except mode the unselected items are the excluded controllers, the same ones
        ' ExceptSomeDcs left unselected, and they go into ArrServers.
        For Each myItem As myListViewItem In Form.myListView1.Items
            If myItem.Selected = False Then
                For Each myADDomain As AddDomain In MyAddDomain
                    For Each myServer As AddServer In myADDomain.arrAddServers
                        If PassListViewItem(myItem, myServer) = True Then
                            Exit For
                        End If
                    Next
                Next
            End If

        Next
    End Sub

    ''' <summary>
    ''' Adds the server to ArrServers on an AdsPath match and reports the match to stop the caller's
    ''' server loop.
    ''' </summary>
    Private Function PassListViewItem(ByVal myItem As myListViewItem, ByVal myServer As AddServer) As Boolean
        If myItem.AdsPath = myServer.lItem.AdsPath Then
            Form.FormFilterOnObsolete.ArrServers.Add(myServer)
            Return True
        End If
        Return False
    End Function

#Region "Misc"
    ''' <summary>
    ''' Returns False, the function's default value, when no listed domain matches.
    ''' </summary>
    Private Function PassedDomain(ByVal sAddDomain As AddDomain) As Boolean
        For Each myADDomain As AddDomain In MyAddDomain
            If sAddDomain.DnsDomain = myADDomain.DnsDomain Then Return True
        Next
    End Function

#End Region

    Private Function ExitIfTrue() As Boolean
        ' Except mode accepts an empty selection.
        If Form.FormFilterOnObsolete.IsExcept = True Then Return False
        Return (Form.myListView1.SelectedItems.Count() = 0)
    End Function

#End Region
End Class
End Namespace

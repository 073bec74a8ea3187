Imports AducPlus.FormEnterDraw
Namespace AducPlus
Public Class FormEnter
    Private ownerForm As FormSecond
    Public Sub New(ByVal sForm As FormSecond)
        ownerForm = sForm
    End Sub
    ''' <summary>
    ''' If several flags are set, every matching handler runs, in this order.
    ''' </summary>
    Public Sub DoEnter()
        HighlightByPathToExe()
        HighlightByCommandLine()
        SetAttributeValue()
        OpenAclsForItem()
        ShowItemInDraw()
    End Sub
    ''' <summary>
    ''' Copies the selected node's text into the form. A Message56 category hides the group box; a
    ''' Message57 category forces the checkbox on and locks it. Any other category leaves both
    ''' alone.
    ''' </summary>
    Public Sub FolderAndShareDir()
        ownerForm.myTextbox1.Text = ownerForm.AskingForm.myTreeView1.SelectedNode.Text
        If CType(ownerForm.AskingForm.myTreeView1.SelectedNode, myTreeNode).ObjCategory = Localization.StringTableTwo.Message56 Then
            ownerForm.myGroupBox1.Visible = False
        ElseIf CType(ownerForm.AskingForm.myTreeView1.SelectedNode, myTreeNode).ObjCategory = Localization.StringTableTwo.Message57 Then
            ownerForm.myCheckBox1.Checked = True
            ownerForm.myCheckBox1.Enabled = False
        End If
        ownerForm.myLabel1.Visible = False
    End Sub
    ''' <summary>
    ''' A row turns green when its executable path contains the typed text, ignoring case; every
    ''' other row is reset to white. An empty textbox matches every row, because every string
    ''' contains the empty string.
    ''' </summary>
    Private Sub HighlightByPathToExe()
        Try
            If ownerForm.FormType.TypeIsEnterAndFindPathToExe = False Then Exit Sub
            Dim item As myListViewItem
            For Each item In ownerForm.AskingForm.myListView1.Items
                If item.Data.PathToExe.ToLower(System.Globalization.CultureInfo.CurrentCulture).Contains(ownerForm.myTextbox1.Text.ToLower(System.Globalization.CultureInfo.CurrentCulture)) = True Then
                    item.BackColor = Color.LightGreen
                Else
                    item.BackColor = Color.White
                End If
            Next
        Catch ex As Exception
            Dim errCtl As New ErrControl(ex)
            errCtl.FormErCon()
        End Try
    End Sub
    Private Sub HighlightByCommandLine()
        Try
            If ownerForm.FormType.TypeIsEnterAndFindInCommandLine = False Then Exit Sub
            Dim item As myListViewItem
            For Each item In ownerForm.AskingForm.myListView1.Items
                If item.Data.CommandLine.ToLower(System.Globalization.CultureInfo.CurrentCulture).Contains(ownerForm.myTextbox1.Text.ToLower(System.Globalization.CultureInfo.CurrentCulture)) = True Then
                    item.BackColor = Color.LightGreen
                Else
                    item.BackColor = Color.White
                End If
            Next
        Catch ex As Exception
            Dim errCtl As New ErrControl(ex)
            errCtl.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' The value comes from whichever editor is visible, checked in the order textbox, combo box,
    ''' date picker. In the combo box case the property identifier decides whether the country name,
    ''' the selected value or a property name is used. With no editor visible the value is an empty
    ''' string. Finish runs in Finally, even after an error.
    ''' </summary>
    Private Sub SetAttributeValue()
        Try
            If ownerForm.FormType.TypeIsAttributeAndSet = False Then Exit Sub
            Dim prop As AddProp
            prop = CType(ownerForm.myComboBox1.SelectedItem, AddProp)
            Dim oValue As Object = Nothing
            If ownerForm.myTextbox2.Visible = True Then
                oValue = ownerForm.myTextbox2.Text
            ElseIf ownerForm.myComboBox2.Visible = True Then
                If prop.Identifier = Localization.LocalizedStrings.strFrCountry Then
                    oValue = CType(ownerForm.myComboBox2.SelectedItem, AddCountry).CountryName
                ElseIf prop.Identifier = Localization.LocalizedStrings.strFrGroupType Then
                    oValue = ownerForm.myComboBox2.SelectedValue
                Else
                    oValue = CType(ownerForm.myComboBox2.SelectedItem, AddProp).PropName
                End If
            ElseIf ownerForm.myDateTimePicker1.Visible = True Then
                oValue = ownerForm.myDateTimePicker1.Value
            End If
            If oValue Is Nothing Then oValue = String.Empty
            Dim item As myListViewItem
            Dim sadsBool As Boolean
            ' Each inherited item is changed unless AppIsRestricted reports its path as
            ' restricted. The value is passed as its ToString form, so a date is formatted by the
            ' current culture.
            For Each item In ownerForm.InheritedarrLitems
                Dim isr As New AppIsRestricted(item.AdsPath)
                If isr.GetIsRestricted = False Then
                    Dim chg As New ADChange(item, True)
                    sadsBool = chg.Change(prop, oValue.ToString)
                End If
            Next
        Catch ex As Exception
            Dim errCtl As New ErrControl(ex)
            errCtl.FormErCon()
        Finally
            Dim fin As New Finish
            fin.DoFinish()
        End Try
    End Sub
    ''' <summary>
    ''' An unresolved name exits without any message. Otherwise Cache3 is cleared and given only
    ''' that item before the new form is built.
    ''' </summary>
    Private Sub OpenAclsForItem()
        Try
            If ownerForm.FormType.TypeIsEnterAndFindInAcls = False Then Exit Sub
            Dim naming As New Naming(ownerForm.myTextbox1.Text, True, False)
            Dim item As myListViewItem = naming.ReturnItem
            If item Is Nothing Then Exit Sub
            Localization.ListCaches.Cache3.Clear()
            Localization.ListCaches.Cache3.Add(item)
            Dim newForm As New FormSecond(ownerForm)
            newForm.BuildForm(Localization.PrimaryStrings.Text095)
        Catch ex As Exception
            Dim errCtl As New ErrControl(ex)
            errCtl.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Resolves the typed name the same way as the ACL handler, then selects the item in the asking
    ''' form's draw box and redraws it.
    ''' </summary>
    Private Sub ShowItemInDraw()
        Try
            If ownerForm.FormType.TypeIsEnterAndFindInDraw = False Then Exit Sub
            Dim naming As New Naming(ownerForm.myTextbox1.Text, True, False)
            Dim item As myListViewItem = naming.ReturnItem
            If item Is Nothing Then Exit Sub
            ownerForm.AskingForm.myDrawBox1.ItemClick(item)
            ownerForm.AskingForm.myDrawBox1.Refresh()
        Catch ex As Exception
            Dim errCtl As New ErrControl(ex)
            errCtl.FormErCon()
        End Try
    End Sub
End Class

Public Class FormEnterDraw
    Private ownerForm As FormSecond
    Private foundItem As myListViewItem
    Public Sub New(ByVal sForm As FormSecond)
        ownerForm = sForm
    End Sub
    ''' <summary>
    ''' The checks stop at the first failure. An empty name or an unresolved name stops silently;
    ''' only a non-group shows a message.
    ''' </summary>
    Public Sub ButtonOK()
        Try
            If IsNameEmpty() = True Then Exit Sub
            If IsItemNotFound() = True Then Exit Sub
            If IsNotGroup() = True Then Exit Sub
            CacheFoundItem()
            OpenDrawForm()
        Catch ex As Exception
            Dim errCtl As New ErrControl(ex)
            errCtl.FormErCon()
        End Try
    End Sub
    Private Sub CacheFoundItem()
        Localization.ListCaches.Cache3.Clear()
        Localization.ListCaches.Cache3.Add(foundItem)
    End Sub
    ''' <summary>
    ''' Select Case True takes the first flag that is set. Both member variants build with Text307,
    ''' and memberships builds with Text306.
    ''' </summary>
    Private Sub OpenDrawForm()
        Select Case True
            Case ownerForm.FormType.TypeIsEnterAndDrawMemberships
                Dim membershipsForm As New FormSecond(ownerForm)
                membershipsForm.BuildForm(Localization.PrimaryStrings.Text306)
            Case ownerForm.FormType.TypeIsEnterAndDrawMembers
                Dim membersForm As New FormSecond(ownerForm)
                membersForm.BuildForm(Localization.PrimaryStrings.Text307)
            Case ownerForm.FormType.TypeIsEnterAndDrawMembersIncFDomains
                Dim foreignMembersForm As New FormSecond(ownerForm)
                foreignMembersForm.BuildForm(Localization.PrimaryStrings.Text307)
        End Select
    End Sub
    Private Function IsNameEmpty() As Boolean
        If ownerForm.myTextbox1.Text <> String.Empty Then Exit Function
        Return True
    End Function
    ''' <summary>
    ''' Also stores the resolved item in foundItem, which IsNotGroup and CacheFoundItem read, so
    ''' this check must run before them.
    ''' </summary>
    Private Function IsItemNotFound() As Boolean
        foundItem = Nothing
        foundItem = New Naming(ownerForm.myTextbox1.Text, True, False).ReturnItem
        If foundItem IsNot Nothing Then Exit Function
        Return True
    End Function
    Private Function IsNotGroup() As Boolean
        ' The group requirement applies only to the two member drawings; a memberships drawing
        ' accepts any object.
        If ownerForm.FormType.TypeIsEnterAndDrawMembers = False AndAlso ownerForm.FormType.TypeIsEnterAndDrawMembersIncFDomains = False Then Exit Function
        If foundItem.IsGroup = True Then Exit Function
        Dim asker As New MessageAsker(ownerForm)
        asker.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceIsNotAGroup(foundItem.Text), Localization.InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
End Class
End Namespace

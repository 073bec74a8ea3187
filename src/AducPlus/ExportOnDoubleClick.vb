Namespace AducPlus
''' <summary>
''' Hands the item(s) double-clicked in a selection search window back to the window that asked for
''' the search. The security and shortcut-user searches pass the clicked item to their asking
''' window; every other selection list exports its selected items as its Add menu does.
''' </summary>
Public Class ExportOnDoubleClick
    '
    '   clSearchForm is the search window; its AskingForm receives the item(s)
    '
    Dim clSearchForm As FormSecond

    Sub New(ByVal sForm As FormSecond)
        clSearchForm = sForm
    End Sub

    ''' <summary>
    ''' Only a left double click on an item counts; a double click on empty space does nothing.
    ''' </summary>
    Sub HandleDoubleClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button <> System.Windows.Forms.MouseButtons.Left Then Exit Sub
            Dim clItem As myListViewItem = CType(clSearchForm.myListView1.GetItemAt(e.X, e.Y), myListViewItem)
            If clItem Is Nothing Then Exit Sub

            If pToAdSecurity(clItem) Then Exit Sub
            If pToFsSecurity(clItem) Then Exit Sub
            If pToRemoteDesktopIcon(clItem) Then Exit Sub
            If pToSidHistory(clItem) Then Exit Sub

            '   same path as the Add menu of a selection list; it closes the search window itself
            Dim clExport As New ExportOnAdd(clSearchForm)
            clExport.ExportSelectedItems(clSearchForm.myListView1)

        Catch ex As Exception
            '   show error(s)
            Dim clError As New ErrControl(ex) : clError.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Security searches (add, copy or replace an object or rule) of an AD security window. The
    ''' window gets a stripped clone, because it puts the item in its own lists.
    ''' </summary>
    Private Function pToAdSecurity(ByVal sItem As myListViewItem) As Boolean
        If Not pIsSecuritySearch() Then Return False
        If Not clSearchForm.AskingForm.FormType.IsAdSecurity Then Return False
        clSearchForm.AskingForm.FormAdSecurity.FromSearchAd(clSearchForm.FormType, sItem.CloneAndStrip)
        pCloseSearchForm()
        Return True
    End Function

    Private Function pToFsSecurity(ByVal sItem As myListViewItem) As Boolean
        If Not pIsSecuritySearch() Then Return False
        If Not clSearchForm.AskingForm.FormType.IsFsSecurity Then Return False
        clSearchForm.AskingForm.FormFsSecurity.FromSearchAd(clSearchForm.FormType, sItem.CloneAndStrip)
        pCloseSearchForm()
        Return True
    End Function

    ''' <summary>
    ''' The user search of the shortcut dialog: the clicked item becomes its logon user.
    ''' </summary>
    Private Function pToRemoteDesktopIcon(ByVal sItem As myListViewItem) As Boolean
        If Not clSearchForm.AskingForm.FormType.TypeIsStartAndRemoteDesktopIcon Then Return False
        clSearchForm.AskingForm.FormRemoteDesktopProps.ExportOnDoubleClick(sItem)
        pCloseSearchForm()
        Return True
    End Function

    ''' <summary>
    ''' The SID history window takes its source object as domain\name in its first text box.
    ''' </summary>
    Private Function pToSidHistory(ByVal sItem As myListViewItem) As Boolean
        If Not clSearchForm.FormType.TypeIsSearchAdAndSidHistory Then Return False
        Dim clNaming As New Naming(sItem)
        clSearchForm.AskingForm.myTextbox1.Text = clNaming.ReturnDomainNamePlusSamAccountName
        pCloseSearchForm()
        Return True
    End Function

    Private Function pIsSecuritySearch() As Boolean
        Return clSearchForm.FormType.TypeIsSearchAdAndSecurityAddObject _
            Or clSearchForm.FormType.TypeIsSearchAdAndSecurityCopyObject _
            Or clSearchForm.FormType.TypeIsSearchAdAndSecurityReplaceObject _
            Or clSearchForm.FormType.TypeIsSearchAdAndSecurityCopyRule _
            Or clSearchForm.FormType.TypeIsSearchAdAndSecurityReplaceRule
    End Function

    Private Sub pCloseSearchForm()
        clSearchForm.Close()
    End Sub
End Class
End Namespace

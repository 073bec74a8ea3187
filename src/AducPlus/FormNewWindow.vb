' Fills a new second window from its asking form along one of two paths, chosen by the asking
' form's IsDrawAndmemberships flag. The drawbox path marks the list as AD and adds one entry per
' cached Cache3 item by its AdsPath. The menu path copies the asking list's type flags and
' AdsPath, and clones either all items or only the selected ones. Both paths copy the asking
' list's column identifiers and show the form before any item is added.
Imports Localization

Namespace AducPlus
Public Class FormNewWindow
    Private myFormSecond As FormSecond
    ' Initialization.
    Public Sub New(ByVal sForm As FormSecond)
        MyBase.New()
        myFormSecond = sForm
    End Sub
    Public Sub LoadToForm()
        MoveDrawboxMembershipHandler()
        MoveMenuStripMembershipHandler()
    End Sub
    Private Sub MoveDrawboxMembershipHandler()
        If Not myFormSecond.AskingForm.FormType.IsDrawAndmemberships Then Exit Sub
        AdLoad()
        myImageListAddColumns()
        ChangeImageList()
        myLitemsAdds()
        myFunctionalityCompleter()
    End Sub
    Private Sub MoveMenuStripMembershipHandler()
        If myFormSecond.AskingForm.FormType.IsDrawAndmemberships Then Exit Sub
        NewWinLoad()
        myImageListAddColumns()
        ChangeImageList()
        AddFromMenu()
        AddFromSelectedItems()
        AddLitemsFromArrayListsToFirstList()
        myFunctionalityCompleter()
    End Sub
    Private Sub AdLoad()
        myFormSecond.myListView1.IsAd = True
    End Sub
    Private Sub NewWinLoad()
        ' Copies each type flag from the source list so the new list is typed the same way.
        myFormSecond.myListView1.IsAd = myFormSecond.AskingForm.myListView1.IsAd
        myFormSecond.myListView1.IsEvent = myFormSecond.AskingForm.myListView1.IsEvent
        myFormSecond.myListView1.IsWmi = myFormSecond.AskingForm.myListView1.IsWmi
        myFormSecond.myListView1.IsSam = myFormSecond.AskingForm.myListView1.IsSam
        myFormSecond.myListView1.IsFolder = myFormSecond.AskingForm.myListView1.IsFolder
        myFormSecond.myListView1.IsSecurity = myFormSecond.AskingForm.myListView1.IsSecurity
    End Sub
    Private Sub ChangeImageList()
        ' Shows the form; both paths call this after adding the columns and before adding any
        ' item.
        myFormSecond.Show()
    End Sub
    ''' <summary>
    ''' Every column gets a fixed width of 200, whatever the source column's width.
    ''' </summary>
    Private Sub myImageListAddColumns()
        Dim Column As myListViewColumnHeader
        For Each Column In myFormSecond.AskingForm.myListView1.Columns
            myFormSecond.myListView1.Columns.Add(New myListViewColumnHeader(Column.PropData.Identifier, 200))
        Next
    End Sub
    ''' <summary>
    ''' Clones every item for the bulk-from-menu type; AddFromSelectedItems covers the selected-only
    ''' type.
    ''' </summary>
    Private Sub AddFromMenu()
        If Not myFormSecond.FormType.TypeIsNewWindowAndFromMenuBalk Then Exit Sub
        Dim lvItem As myListViewItem
        For Each lvItem In myFormSecond.AskingForm.myListView1.Items
            myFormSecond.myListView1.Items.Add(lvItem.CloneNoStrip)
        Next
    End Sub
    Private Sub AddFromSelectedItems()
        If Not myFormSecond.FormType.TypeIsNewWindowAndFromItems Then Exit Sub
        Dim lvItem As myListViewItem
        For Each lvItem In myFormSecond.AskingForm.myListView1.SelectedItems
            myFormSecond.myListView1.Items.Add(lvItem.CloneNoStrip)
        Next
    End Sub
    Private Sub myLitemsAdds()
        Dim Litem As myListViewItem
        ' Each entry is added by its AdsPath through ADListView rather than cloned from an
        ' existing item.
        For Each Litem In ListCaches.Cache3
            Dim lvEnumerate As New ADListView(Litem.AdsPath, _
                                              myFormSecond.myListView1)
            lvEnumerate.AddItem()
        Next
    End Sub
    Private Sub AddLitemsFromArrayListsToFirstList()
        ' Copies only the list's AdsPath; the items were already added by the earlier steps.
        myFormSecond.myListView1.AdsPath = myFormSecond.AskingForm.myListView1.AdsPath
    End Sub
    Private Sub myFunctionalityCompleter()
        Call Helpers.ToPageHelper.ToolStrip(myFormSecond.myListView1, myFormSecond.myToolStripStatusLabel1)
    End Sub
End Class
End Namespace

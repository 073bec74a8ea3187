' Builds and shows the form's shared context menu for a clicked list item, placing it where the
' mouse was. LoadAll empties the menu, Cache3 and Cache4, then adds this item to Cache3. Load
' empties only the menu and Cache4, so earlier Cache3 entries stay. Both then build the menu from
' the click point.
Namespace AducPlus
Public Class AllClickItemGeneric

    Private asForm As FormSecond, asCntrl As Control, asLitem As myListViewItem
    Private mouseClick As Point
    Private asDropItem As MenuDropItem

    Sub New(ByVal sForm As FormSecond, ByVal sCntrl As Control, ByVal sLitem As myListViewItem)
        asForm = sForm
        asCntrl = sCntrl
        asLitem = sLitem
    End Sub

    'methods 

    Public Sub LoadAll()
        ClearAll()
        CatchData()
        AddToFrLItems()
        ' asDropItem is created here, so this must run before LoadConMenuStrip or AddItem use it.
        SetMenuHandler()
        LoadConMenuStrip()
        ShowConMenuStrip()
    End Sub

    Public Sub Load()
        Clear()
        CatchData()
        SetMenuHandler()
        LoadConMenuStrip()
        ShowConMenuStrip()
    End Sub

    Public Sub Clear()
        asForm.myConMenuStrip.Items.Clear()
        Localization.ListCaches.Cache4.Clear()
    End Sub

    Public Sub ClearAll()
        asForm.myConMenuStrip.Items.Clear()
        Localization.ListCaches.Cache3.Clear()
        Localization.ListCaches.Cache4.Clear()
    End Sub

    ''' <summary>
    ''' Converts the screen cursor position into asCntrl's client coordinates, which
    ''' ShowConMenuStrip uses as the offset from asCntrl.
    ''' </summary>
    Public Sub CatchData()
        'for the toolstripclick only
        mouseClick = asCntrl.PointToClient(New Point(Control.MousePosition))
    End Sub
    Public Sub AddToFrLItems()
        'item will add to frlist only otherwise will not 
        Localization.ListCaches.Cache3.Add(asLitem)
    End Sub
    Public Sub SetMenuHandler()
        asDropItem = New MenuDropItem(asForm.myConMenuStrip)
    End Sub
    Public Sub LoadConMenuStrip()
        asDropItem.LoadConMstrip()
    End Sub
    Public Sub AddItem(ByVal strText As String, ByVal sImage As Image)
        asForm.myConMenuStrip.Items.Add(strText, sImage, asDropItem.Ehandler)
    End Sub
    Public Sub ShowConMenuStrip()
        'show it 
        If asForm.myConMenuStrip.Items.Count > 0 Then
            ' The strip is shown only if loading added at least one entry.
            asForm.myConMenuStrip.Show(asCntrl, New Point(mouseClick.X, mouseClick.Y))
        End If
    End Sub
End Class
End Namespace

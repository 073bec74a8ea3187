' Builds and shows the form's shared context menu for a clicked drawn line, mirroring the
' list-item version with the caches swapped. LoadAll empties both caches and adds this line to
' Cache4, while Load empties only Cache3 and keeps earlier Cache4 entries. Both record the click
' point, create a MenuDropLine over the strip, load it and show it.
Namespace AducPlus
Public Class AllClickLineGeneric

    Private asForm As FormSecond, asCntrl As Control, asLine As DrawLine
    Private mouseClick As Point
    Private asDropLine As MenuDropLine

    Sub New(ByVal sForm As FormSecond, ByVal sCntrl As Control, ByVal sLine As DrawLine)
        asForm = sForm
        asCntrl = sCntrl
        asLine = sLine
    End Sub


    'methods 


    Public Sub LoadAll()
        ClearAll()
        CatchData()
        AddToFrLines()
        ' The order matters: asDropLine is null until this call, so LoadConMenuStrip and AddItem
        ' fail if run earlier.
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
        Localization.ListCaches.Cache3.Clear()
    End Sub

    Public Sub ClearAll()
        asForm.myConMenuStrip.Items.Clear()
        Localization.ListCaches.Cache3.Clear()
        Localization.ListCaches.Cache4.Clear()
    End Sub
    Public Sub CatchData()
        'for the toolstripclick only
        mouseClick = asCntrl.PointToClient(New Point(Control.MousePosition))
    End Sub
    ''' <summary>
    ''' Cache4 is filled only through LoadAll, after ClearAll has emptied it.
    ''' </summary>
    Public Sub AddToFrLines()
        'item will add to frlist only otherwise will not 
        Localization.ListCaches.Cache4.Add(asLine)
    End Sub
    Public Sub SetMenuHandler()
        asDropLine = New MenuDropLine(asForm.myConMenuStrip)
    End Sub
    Public Sub LoadConMenuStrip()
        asDropLine.LoadConMstrip()
    End Sub
    Public Sub AddItem(ByVal strText As String, ByVal sImage As Image)
        asForm.myConMenuStrip.Items.Add(strText, sImage, asDropLine.Ehandler)
    End Sub
    Public Sub ShowConMenuStrip()
        'show it 
        If asForm.myConMenuStrip.Items.Count > 0 Then
            ' The point is relative to asCntrl, matching the client coordinates taken in
            ' CatchData.
            asForm.myConMenuStrip.Show(asCntrl, New Point(mouseClick.X, mouseClick.Y))
        End If
    End Sub
End Class
End Namespace

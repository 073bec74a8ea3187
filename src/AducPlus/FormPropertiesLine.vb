Imports Localization

Namespace AducPlus
''' <summary>
''' Properties form for one drawn line. It hands work to the memberOf or member handler according to
''' the asking form's type, and does nothing for any other type.
''' </summary>
Public Class FormPropertiesLine
    Dim frm As FormSecond, frmAsking As FormSecond

    Dim DrawLine As DrawLine
    Dim SfDrawMemOf As SFDrawMemberOf
    Dim SFDrawMem As SFDrawMember

    Sub New(ByVal sForm As FormSecond)
        frm = sForm
        ' The asking form supplies the form type and the draw box used by every method here.
        frmAsking = frm.AskingForm
    End Sub
    ''' <summary>
    ''' LoadToForm
    ''' </summary>
    Public Sub LoadToForm()
        If frmAsking.FormType.TypeIsDrawAndMemberOfs Then
            DrawMemOf.LoadToForm()
        ElseIf frmAsking.FormType.TypeIsDrawAndmembers Or frmAsking.FormType.TypeIsDrawAndmembersIncFDomains Then
            DrawMem.LoadToForm()
        End If
    End Sub
    ''' <summary>
    ''' selecting the tab for every item
    ''' </summary> 
    ''' <param name = "sTabPage">Tab that has to be set</param>
    Public Sub SetTab(ByVal sTabPage As myTabPage)
        If frmAsking.FormType.TypeIsDrawAndMemberOfs Then
            DrawMemOf.SetTab(sTabPage)
        ElseIf frmAsking.FormType.TypeIsDrawAndmembers Or frmAsking.FormType.TypeIsDrawAndmembersIncFDomains Then
            DrawMem.SetTab(sTabPage)
        End If
    End Sub
    Public Sub OnItemClick(ByVal slItem As myListViewItem)
        frmAsking.myDrawBox1.ItemClick(slItem)
        'empty the line
        Line.SetLineWidth(True)
        'refresh the drawbox
        frm.AskingForm.myDrawBox1.Refresh()
    End Sub
    ''' <summary>
    ''' when OK button clicked
    ''' </summary>
    Public Sub ButtonOK()
        ' The form stays open when removal fails. True makes RemoveMembership rebind straight
        ' away.
        If Not frmAsking.FormDrawAndMemberships.RemoveMembership(Line, True) Then Exit Sub
        'close the form
        frm.Close()
    End Sub

#Region " Private Properties "
    ''' <summary>
    ''' Line
    ''' </summary>
    Private ReadOnly Property Line() As DrawLine
        Get
            If DrawLine Is Nothing Then
                'only first line can exist
                DrawLine = ListCaches.Cache4(0)
            End If
            Return DrawLine
        End Get
    End Property
    ''' <summary>
    ''' SfDrawMemOf
    ''' </summary>
    Private ReadOnly Property DrawMemOf() As SFDrawMemberOf
        Get
            ' Built on first use, so only the handler for the form's type is ever created.
            If SfDrawMemOf Is Nothing Then SfDrawMemOf = New SFDrawMemberOf(frm, Line)
            Return SfDrawMemOf
        End Get
    End Property
    ''' <summary>
    ''' SFDrawMem
    ''' </summary>
    Private ReadOnly Property DrawMem() As SFDrawMember
        Get
            If SFDrawMem Is Nothing Then SFDrawMem = New SFDrawMember(frm, Line)
            Return SFDrawMem
        End Get
    End Property
#End Region
End Class
End Namespace

' Lets the user pick one object category from a set of directory items and opens a bulk-edit
' FormSecond for only the items of that category. A constructor copies the source items, from
' ListCaches.Cache3 or from a given list view, into a private working list as clones. LoadForm
' then tags the five radio buttons with categories and finds which of those categories occur among
' the items. It shows the form only when there is a real choice. The chosen items are cloned back
' into ListCaches.Cache3, replacing whatever it held before.
Imports Localization

Namespace AducPlus
Public Class FormListViewToBulk

    Private myThisForm As AducPlus.FormSecond

    ''' <summary>
    ''' Holds the distinct categories found among the items that match one of the radio buttons; its
    ''' count decides whether LoadForm shows the form at all.
    ''' </summary>
    Private ArrLi_UserCategories As New ArrayList
    Private ArrLi_BulkClasses As New ArrayList
    Private ArrLi_Selected As New ArrayList
    Private ArrLi_ListViewElements As New ArrayList

    Public Sub New(ByVal sForm As FormSecond)
        MyBase.New()
        myThisForm = sForm
        Dim ObjItem As myListViewItem
        For Each ObjItem In ListCaches.Cache3
            ArrLi_ListViewElements.Add(ObjItem.Clone)
        Next
    End Sub

    Public Sub New(ByVal sForm As FormSecond, ByVal sListView As myListView)
        MyBase.New()
        myThisForm = sForm
        Dim ObjItem As myListViewItem
        For Each ObjItem In sListView.Items
            ArrLi_ListViewElements.Add(ObjItem.Clone)
        Next
    End Sub


    ''' <summary>
    ''' The order matters here: the radio buttons must carry their categories and be collected
    ''' before Fill_UserCategories compares items against them. Both Ask_ functions return the
    ''' Boolean default False when their case does not apply, so the form is shown only when there
    ''' are two or more categories.
    ''' </summary>
    Public Sub LoadForm()
        Set_AcceptableClasses()
        Fill_BulkClasses()
        Fill_UserCategories()
        Enable_Adding_Criteria()
        If Ask_If_No_Bulkable_Elements_Found() Then Exit Sub
        If Ask_If_Only_One_Bulkable_Element_Found() Then Exit Sub
        myThisForm.Show()
    End Sub

    Private Sub Set_AcceptableClasses()
        myThisForm.myRadioButton1.ObjCategory = StringTableTwo.Message02
        myThisForm.myRadioButton2.ObjCategory = StringTableTwo.Message04
        myThisForm.myRadioButton3.ObjCategory = StringTableTwo.Message03
        myThisForm.myRadioButton4.ObjCategory = StringTableTwo.Message05
        myThisForm.myRadioButton5.ObjCategory = StringTableTwo.Message06
    End Sub

    Private Sub Fill_BulkClasses()
        ArrLi_BulkClasses.Add(myThisForm.myRadioButton1)
        ArrLi_BulkClasses.Add(myThisForm.myRadioButton2)
        ArrLi_BulkClasses.Add(myThisForm.myRadioButton3)
        ArrLi_BulkClasses.Add(myThisForm.myRadioButton4)
        ArrLi_BulkClasses.Add(myThisForm.myRadioButton5)
    End Sub

    ''' <summary>
    ''' Example: items with categories Message02, Message02 and one that no radio button carries
    ''' give a single entry, Message02. That single entry sends LoadForm down the one-category path
    ''' without showing the form.
    ''' </summary>
    Private Sub Fill_UserCategories()
        Dim ObjListViewItem As myListViewItem
        For Each ObjListViewItem In ArrLi_ListViewElements
            If Not ArrLi_UserCategories.Contains(ObjListViewItem.ObjCategory) Then
                Dim ObjRadioButton As myRadioButton
                For Each ObjRadioButton In ArrLi_BulkClasses
                    If ObjRadioButton.ObjCategory = ObjListViewItem.ObjCategory Then
                        ArrLi_UserCategories.Add(ObjListViewItem.ObjCategory)
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Buttons are enabled from each item's Is flags rather than from ObjCategory, and no button is
    ''' disabled here. Each item enables at most one button, tested in the order user, computer,
    ''' group, contact, organizational unit.
    ''' </summary>
    Private Sub Enable_Adding_Criteria()
        Dim ObjListViewItem1 As myListViewItem
        For Each ObjListViewItem1 In ArrLi_ListViewElements
            If ObjListViewItem1.IsUser Then
                myThisForm.myRadioButton1.Enabled = True
            ElseIf ObjListViewItem1.IsComputer Then
                myThisForm.myRadioButton2.Enabled = True
            ElseIf ObjListViewItem1.IsGroup Then
                myThisForm.myRadioButton3.Enabled = True
            ElseIf ObjListViewItem1.IsContact Then
                myThisForm.myRadioButton4.Enabled = True
            ElseIf ObjListViewItem1.IsOrganizationalUnit Then
                myThisForm.myRadioButton5.Enabled = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only the first checked radio button is used. If none is checked, nothing is selected and the
    ''' form just closes, leaving ListCaches.Cache3 as it was.
    ''' </summary>
    Public Sub ButtonLoad()
        Dim ObjRadioButton As myRadioButton
        For Each ObjRadioButton In ArrLi_BulkClasses
            If ObjRadioButton.Checked Then
                Call Write_Selected(ObjRadioButton.ObjCategory)
                ' ClearList has to run before the two Prepare calls, because both of them decide
                ' from Cache3.Count. Exactly one item opens a form with the single-object text;
                ' any other count, zero included, opens one with the multi-object text.
                Call ClearList()
                Call PrepareForstCase(ObjRadioButton.ObjCategory)
                Call PrepareForm(ObjRadioButton.ObjCategory)
                Exit For
            End If
        Next
        myThisForm.Close()
    End Sub

    Private Sub Write_Selected(ByVal Category As String)
        Dim ObjItem As myListViewItem
        For Each ObjItem In ArrLi_ListViewElements
            If ObjItem.ObjCategory = Category Then
                ArrLi_Selected.Add(ObjItem.Clone)
            End If
        Next
    End Sub

    Private Sub ClearList()
        ListCaches.Cache3.Clear()
        Dim ObjItem As myListViewItem
        For Each ObjItem In ArrLi_Selected
            ListCaches.Cache3.Add(ObjItem.Clone)
        Next
    End Sub

    Private Sub PrepareForstCase(ByVal TStr As String)
        If Not ListCaches.Cache3.Count = 1 Then Exit Sub
        If TStr = StringTableTwo.Message02 Then
            Dim m As New FormSecond(myThisForm)
            m.BuildForm(PrimaryStrings.Text024)
        ElseIf TStr = StringTableTwo.Message04 Then
            Dim m As New FormSecond(myThisForm)
            m.BuildForm(PrimaryStrings.Text026)
        ElseIf TStr = StringTableTwo.Message03 Then
            Dim m As New FormSecond(myThisForm)
            m.BuildForm(PrimaryStrings.Text025)
        ElseIf TStr = StringTableTwo.Message05 Then
            Dim m As New FormSecond(myThisForm)
            m.BuildForm(PrimaryStrings.Text027)
        ElseIf TStr = StringTableTwo.Message06 Then
            Dim m As New FormSecond(myThisForm)
            m.BuildForm(PrimaryStrings.Text028)
        End If
    End Sub

    Private Sub PrepareForm(ByVal TStr As String)
        If ListCaches.Cache3.Count = 1 Then Exit Sub
        If TStr = StringTableTwo.Message02 Then
            Dim m As New FormSecond(myThisForm)
            m.BuildForm(PrimaryStrings.Text019)
        ElseIf TStr = StringTableTwo.Message04 Then
            Dim m As New FormSecond(myThisForm)
            m.BuildForm(PrimaryStrings.Text021)
        ElseIf TStr = StringTableTwo.Message03 Then
            Dim m As New FormSecond(myThisForm)
            m.BuildForm(PrimaryStrings.Text020)
        ElseIf TStr = StringTableTwo.Message05 Then
            Dim m As New FormSecond(myThisForm)
            m.BuildForm(PrimaryStrings.Text022)
        ElseIf TStr = StringTableTwo.Message06 Then
            Dim m As New FormSecond(myThisForm)
            m.BuildForm(PrimaryStrings.Text023)
        End If
    End Sub

    ''' <summary>
    ''' Returning True makes LoadForm stop before showing the form that was just disposed.
    ''' </summary>
    Private Function Ask_If_No_Bulkable_Elements_Found() As Boolean
        If ArrLi_UserCategories.Count = 0 Then
            myThisForm.Dispose()
            Dim NewAsk As New MessageAsker(myThisForm)
            NewAsk.AskMessageBox(InterfaceStrings.strFrInterfaceTherearenobulkmodifiableobjectstoload, InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If
    End Function

    ''' <summary>
    ''' With exactly one category there is nothing to choose, so this runs the same selection steps
    ''' as ButtonLoad for that category and disposes the form instead of showing it.
    ''' </summary>
    Private Function Ask_If_Only_One_Bulkable_Element_Found() As Boolean
        If ArrLi_UserCategories.Count = 1 Then
            Write_Selected(DirectCast(ArrLi_UserCategories(0), String))
            Call ClearList()
            Call PrepareForstCase(DirectCast(ArrLi_UserCategories(0), String))
            Call PrepareForm(DirectCast(ArrLi_UserCategories(0), String))
            myThisForm.Dispose()
            Return True
        End If
    End Function

End Class
End Namespace

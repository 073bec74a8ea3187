' Holds the shared state of a filter window's scan: the cached list of FilterAdData items, the
' object category chosen from the form type, the processed counter and the abort flag. The item
' list comes either from the form's inherited list items or, on first access, from a directory
' search under the form's inherited path. The worker counts items, and the UI thread adds them to
' the list view and calls DoOther after each one. DoOther moves the progress bar and restores the
' idle form once the last item or the Nothing end marker arrives.
Namespace AducPlus
Public Class FilterAdProps
    Public Form As FormSecond
    Public ArrIsGathered As Boolean
    Public intProcessedThreadItems As Integer
    Public IsAborted As Boolean
    Private sSearchRoot As String
    Private sArrThreadItems As New ArrayList
    Private sObjCategory As String
    Public Sub New(ByVal sForm As FormSecond)
        Form = sForm
    End Sub
    ''' <summary>
    ''' ArrIsGathered is set first so that reading ArrThreadItems inside GetItem does not start a
    ''' directory search; inherited items are then copied, stripped, into the list.
    ''' </summary>
    Public Sub LoadInheritedItems()
        ArrIsGathered = True
        For Each Item As myListViewItem In Form.InheritedarrLitems
            GetItem(Item)
        Next
    End Sub
    Private Sub GetItem(ByVal a As myListViewItem)
        ' Items whose category differs from ObjCategory are skipped; when no category applies,
        ' every item is kept.
        If CheckType(a) = True Then Exit Sub
        ArrThreadItems.Add(New FilterAdData(a.CloneAndStrip))
    End Sub
    Public Sub PreRun()
        IsAborted = False
        Form.myListView1.Items.Clear()
    End Sub
    Public Sub SetProcessedCounter()
        ' Counts only while the scan is not aborted, so a stopped run reports the items handled
        ' before Stop.
        If IsAbortedInternal = True Then Exit Sub
        intProcessedThreadItems += 1
    End Sub
    Public Sub DoAddItem(ByVal slItem As myListViewItem)
        Try
            Form.myListView1.BeginUpdate()
            Form.myListView1.Items.Add(slItem)
        Catch ex As Exception
            Dim ErrorControl As New ErrControl(ex)
            ErrorControl.FormErCon()
        Finally
            ' EndUpdate sits in Finally so the list view resumes drawing even when Add throws.
            Form.myListView1.EndUpdate()
        End Try
    End Sub
    Public Sub DoOther(sThreadData As FilterAdData)
        SetProgressbar(sThreadData)
        WriteEnd(sThreadData)
        WriteLast(sThreadData)
        Dim OutputClass As New WriteOutput
        OutputClass.WriteArrayToBox()
    End Sub
    Private Sub SetProgressbar(ByVal a As FilterAdData)
        ' The Nothing end marker has no position in the list, so it moves neither the bar nor the
        ' status text.
        If a Is Nothing Then Exit Sub
        SetProgressbarInternal(a)
        SetProgressbarDevelop()
    End Sub
    Private Sub SetProgressbarInternal(ByVal a As FilterAdData)
        If IsAbortedInternal = True Then Exit Sub
        ' The percentage comes from the item's position: index 4 of 10 items gives (4 + 1) / 10 *
        ' 100 = 50.
        Form.myProgressBar1.Value = CInt((ArrThreadItems.IndexOf(a) + 1) / ArrThreadItems.Count * 100)
    End Sub
    Private Sub SetProgressbarDevelop()
        Localization.Helpers.GridHelpers.ToolStrip(Form.myListView1, Form.myToolStripStatusLabel1)
    End Sub
    Private Sub WriteEnd(ByVal a As FilterAdData)
        ' Only the Nothing end marker, sent after the worker loop, restores the form here.
        If Not a Is Nothing Then Exit Sub
        DoEnd()
    End Sub
    Private Sub WriteLast(ByVal a As FilterAdData)
        ' Restores the form after the last item, which also covers refills run on the UI thread,
        ' since they send no end marker.
        If ArrThreadItems.IndexOf(a) <> ArrThreadItems.Count - 1 Then Exit Sub
        DoEnd()
    End Sub
    Public Sub DoEnd()
        ' Puts the form back in its idle state and writes the summary label from the processed
        ' counter and the category.
        Dim FormclassES As New FilterAdSurround(Form)
        FormclassES.SetForm(True)
        Dim LabelClass As New GetFilterAdLabel(Form)
        LabelClass.SetLabel(intProcessedThreadItems, ObjCategory)
    End Sub
    Public ReadOnly Property SearchRoot As String
        Get
            ' Cached on first read; the upper-case path is the base for the directory search in
            ' ArrThreadItems.
            If sSearchRoot Is Nothing Then sSearchRoot = Form.InheritedItem.AdsPath.ToUpper(Globalization.CultureInfo.CurrentCulture)
            Return sSearchRoot
        End Get
    End Property
    Public ReadOnly Property ArrThreadItems As ArrayList
        Get
            ' The first read without inherited items runs the directory search. IsWait is True
            ' only while it runs, which is when FormFilterAdAll may abort the worker thread. If
            ' the search throws, ArrIsGathered stays False and the next read searches again.
            If ArrIsGathered = False Then
                Form.IsWait = True
                sArrThreadItems = (New ADFind(SearchRoot.Replace(Localization.StringResources2.LdapPrefixLower, Localization.StringResources2.LdapPrefix), ObjCategory, String.Empty, String.Empty)).FindAllRetPathsToArray(True)
                Form.IsWait = False
                ArrIsGathered = True
            End If
            Return sArrThreadItems
        End Get
    End Property
    Public ReadOnly Property ObjCategory As String
        Get
            ' Taken from the first matching form-type flag in the order shown; when none matches
            ' it stays Nothing and is evaluated again on each read.
            If sObjCategory Is Nothing Then
                If Form.FormType.IsUser = True Then
                    sObjCategory = Localization.StringTableTwo.Message02
                ElseIf Form.FormType.IsContact = True Then
                    sObjCategory = Localization.StringTableTwo.Message05
                ElseIf Form.FormType.IsComputer = True Then
                    sObjCategory = Localization.StringTableTwo.Message04
                ElseIf Form.FormType.IsGroup = True Then
                    sObjCategory = Localization.StringTableTwo.Message03
                ElseIf Form.FormType.IsOU = True Then
                    sObjCategory = Localization.StringTableTwo.Message06
                ElseIf Form.FormType.IsDynlist = True Then
                    sObjCategory = Localization.StringTableTwo.Message08
                End If
            End If
            Return sObjCategory
        End Get
    End Property
    Private Function CheckType(ByVal a As myListViewItem) As Boolean
        If ObjCategory Is Nothing Then Exit Function
        If a.ObjCategory = ObjCategory Then Exit Function
        Return True
    End Function
    Private Function IsAbortedInternal() As Boolean
        ' Returns False unless IsAborted is set.
        If IsAborted = True Then Return True
    End Function
End Class
End Namespace

' Rebuilds the rows of a FormSecond's list view from the children of the first cached entry, then
' hands that list view to RegenerateThread. DoAll runs three steps in a fixed order: clear the
' rows, add one row per child, then run the regeneration over those rows. ClearItems reports its
' own errors and lets the other steps run. An exception from LoadEntries or ExpandRoot ends DoAll
' at that point and goes to ErrControl.
Option Explicit On
Imports System.DirectoryServices

Namespace AducPlus
    Public Class FillFromThread
        Private FormSecond As FormSecond

        Sub New(ByVal sForm As FormSecond)
            FormSecond = sForm
        End Sub

        Public Sub DoAll()
            Try
                'Set listview for background worker
                ClearItems()

                'Procedure retrieves children of root.
                LoadEntries()

                'Procedure Expand Root in ListviewFormSecond
                ExpandRoot()

            Catch ex As Exception
                Dim ErrCont As New ErrControl(ex)
                ErrCont.FormErCon()
            End Try
        End Sub

        Private Sub ClearItems()
            Try
                FormSecond.myListView1.BeginUpdate()
                FormSecond.myListView1.Items.Clear()
            Catch ex As Exception
                Dim ErrCont As New ErrControl(ex)
                ErrCont.FormErCon()
            Finally
                ' EndUpdate is in Finally so that list view redrawing resumes even when Clear
                ' throws.
                FormSecond.myListView1.EndUpdate()
            End Try
        End Sub

        Private Sub LoadEntries()
            Dim ThrListViewItem As myListViewItem
            ' The first entry of Cache3 must be a myListViewItem. Its children
            ' become the rows.
            Dim myRetParent As New ADEntry(CType(Localization.ListCaches.Cache3(0), myListViewItem))
            Dim ADListView As ADListView

            ' Each child is wrapped in an ADListView tied to the form's list view, and
            ' AddEmptyItem is called on it. ExpandRoot then runs over the rows added here.
            For Each ThrListViewItem In myRetParent.RetChildren
                ADListView = New ADListView(ThrListViewItem, FormSecond.myListView1)
                ADListView.AddEmptyItem()
            Next
        End Sub

        Private Sub ExpandRoot()
            Dim RegenerateThread As New RegenerateThread(FormSecond.myListView1)
            RegenerateThread.DoAll()
        End Sub

    End Class
End Namespace

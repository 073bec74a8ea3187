' Handles MiscTextOne adjustments by reloading open security views. A Cache5 list view flagged
' IsSecurity that has a FormAdSecurity is fully reloaded when its form's InheritedItem has the
' same AdsPath as the lItem of some such adjustment. RunArray reloads first and then marks every
' MiscTextOne adjustment done.
Namespace AducPlus
Public Class AdjustSec
    Private arrayAdjust As ArrayList

    Public Sub New(ByVal sArray As ArrayList)
        arrayAdjust = sArray
    End Sub

    Public Sub RunArray()
        Try
            DoLocalListviewItems()
            DoInheritedListview()
        Catch ex As Exception
            Dim ErObj As New ErrControl(ex)
            ErObj.FormErCon()
        End Try
    End Sub

    Private Sub DoInheritedListview()
        For Each MyAdj As AddAdjust In arrayAdjust
            If MyAdj.AdjustType = Localization.MiscTexts.MiscTextOne Then
                MyAdj.IsDone = True
            End If
        Next
    End Sub

    Private Sub DoLocalListviewItems()
        For Each MyObject As Object In Localization.ListCaches.Cache5
            DoListviewObject(MyObject)
        Next
    End Sub

    Private Sub DoListviewObject(ByVal MyObject As Object)
        If MyObject Is Nothing Then
            Return
        End If
        If CType(MyObject, myListView).Form Is Nothing Then
            Return
        End If
        DoListview(CType(MyObject, myListView))
    End Sub

    ''' <summary>
    ''' The reload happens once per matching list view, not once per adjustment, through
    ''' ReloadAll(True) inside BeginUpdate. EndUpdate sits in Finally so painting resumes even if
    ''' the reload throws.
    ''' </summary>
    Private Sub DoListview(ByVal MyListview As myListView)
        Try
            If MyListview.Form Is Nothing Then
                Return
            End If
            If Not MyListview.IsSecurity Then
                Return
            End If
            If MyListview.Form.FormAdSecurity Is Nothing Then
                Return
            End If
            If Not IfAnyOfYourEntries(MyListview) Then
                Return
            End If
            MyListview.ListViewItemSorter = Nothing
            MyListview.BeginUpdate()
            MyListview.Form.FormAdSecurity.ReloadAll(True)
        Catch Ex As Exception
            Dim ErObj As New ErrControl(Ex)
            ErObj.FormErCon()
        Finally
            MyListview.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Compares AdsPaths ignoring case under the current culture and stops at the first match.
    ''' IsDone is not checked, and with no match the function falls through to its default of False.
    ''' </summary>
    Private Function IfAnyOfYourEntries(ByVal MyListview As myListView) As Boolean
        For Each MyAdj As AddAdjust In arrayAdjust
            If MyAdj.AdjustType <> Localization.MiscTexts.MiscTextOne Then
                Continue For
            End If
            If MyAdj.lItem.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) = MyListview.Form.InheritedItem.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next
    End Function
End Class
End Namespace

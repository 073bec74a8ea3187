' Hands each not-yet-done MiscTextFive adjustment to its own AdjustShareItem, which updates the
' open share-related views.
Namespace AducPlus
Public Class AdjustShare
    Private arrayAdjust As ArrayList

    Public Sub New(ByVal sArray As ArrayList)
        arrayAdjust = sArray
    End Sub

    Public Sub RunArray()
        Try
            DoArrayOfAdjustments()
        Catch Ex As Exception
            Dim ErObj As New ErrControl(Ex)
            ErObj.FormErCon()
        End Try
    End Sub

    Private Sub DoArrayOfAdjustments()
        For Each MyAdj As AddAdjust In arrayAdjust
            DoArrayOfAdjustments(MyAdj)
        Next
    End Sub

    ''' <summary>
    ''' IsDone is set before DoAll runs, so the adjustment is skipped by any later run even if its
    ''' update fails.
    ''' </summary>
    Private Sub DoArrayOfAdjustments(ByVal MyAdj As AddAdjust)
        If MyAdj.IsDone Then
            Return
        End If
        If MyAdj.AdjustType <> Localization.MiscTexts.MiscTextFive Then
            Return
        End If
        MyAdj.IsDone = True
        Dim SharesClass As New AdjustShareItem(MyAdj)
        SharesClass.DoAll()
    End Sub

End Class
End Namespace

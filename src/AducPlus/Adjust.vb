' Takes a list of AddAdjust rows, keeps the ones not yet done, notes which adjustment kinds occur
' among them, and runs one adjuster for each kind found. CheckOnThread calls the steps in a fixed
' order: FilterPending fills pendingArray, DetectTypes sets the flags from it, and RunAdjustments
' reads those flags. Any exception in these steps goes to ErrControl instead of reaching the
' caller.
Namespace AducPlus
Public Class Adjust
    Private sourceArray As ArrayList ' Копия
    Private pendingArray As ArrayList = New ArrayList ' Несделанные строки
    Private useAd As Boolean ' ActiveDirectory
    Private useSam As Boolean ' SamAccaunt
    Private useWmi As Boolean ' WMI
    Private useSec As Boolean ' Security
    Private useShare As Boolean ' Share

    Public Sub New(ByVal sArray As ArrayList)
        ' Keeps the caller's list itself; its rows are read only later, when CheckOnThread runs.
        sourceArray = sArray
    End Sub

    Public Sub CheckOnThread(ByVal strThreadName As String)
        Try
            ' Only the window's thread runs the corrections, which change its controls; any other
            ' name returns without doing anything.
            If strThreadName <> Localization.Labels.StrBackgroundThread Then
                Return
            End If
            ' An empty list returns before any flag is set, so no adjuster is created.
            If sourceArray.Count = 0 Then
                Return
            End If
            FilterPending()
            DetectTypes()
            RunAdjustments()
        Catch ex As Exception
            Dim ecc As New ErrControl(ex)
            ecc.FormErCon()
        End Try
    End Sub

    Private Sub FilterPending() ' Проверка строки
        ' Each element is cast to AddAdjust; any other type throws, and CheckOnThread catches it.
        For Each x As AddAdjust In sourceArray ' Фильтр не сделанных строк
            If Not x.IsDone Then
                pendingArray.Add(x)
            End If
        Next
    End Sub

    Private Sub DetectTypes() ' Проверка пользователей
        For Each x As AddAdjust In pendingArray ' Формирование активных групп
            ' A type equal to none of the five texts sets no flag, but its row stays in
            ' pendingArray.
            If x.AdjustType = Localization.MiscTexts.MiscTextThree Then
                useAd = True 'ActiveDirectory
            ElseIf x.AdjustType = Localization.MiscTexts.MiscTextFour Then
                useSam = True 'SamAccaunt
            ElseIf x.AdjustType = Localization.MiscTexts.MiscTextTwo Then
                useWmi = True 'WMI
            ElseIf x.AdjustType = Localization.MiscTexts.MiscTextOne Then
                useSec = True 'Безопасность
            ElseIf x.AdjustType = Localization.MiscTexts.MiscTextFive Then
                useShare = True ' Папки и ресурсы
            End If
        Next
    End Sub

    Private Sub RunAdjustments() ' Корректировка пользователей по группам
        ' Each adjuster gets the whole pending list, not just its own kind: rows of AD and WMI
        ' types send both rows to AdjustAd and to AdjustWmi.
        If useAd = True Then
            Dim adjAd As New AdjustAd(pendingArray)
            adjAd.RunArray()
        End If
        If useSam = True Then
            Dim adjSam As New AdjustSam(pendingArray)
            adjSam.RunArray()
        End If
        If useWmi = True Then
            Dim adjWmi As New AdjustWmi(pendingArray)
            adjWmi.RunArray()
        End If
        If useSec = True Then
            Dim adjSec As New AdjustSec(pendingArray)
            adjSec.RunArray()
        End If
        If useShare = True Then
            Dim adjShare As New AdjustShare(pendingArray)
            adjShare.RunArray()
        End If
    End Sub
End Class
End Namespace

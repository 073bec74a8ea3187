' Reverts logged file-system security changes on a folder, for event IDs 12001 to 12999. RunItem
' claims the record, and ExecuteChange builds a fresh FsSec on DirPath for each record and calls
' the one operation matching the ID. Nothing is cached between records.
Namespace AducPlus
Public Class RollBackFsSEC

    Private mForm As FormSecond
    Private mData As AddRollBackData
    Private mAdjust As AddAdjust

    Public Sub New(ByVal sForm As FormSecond)
        mForm = sForm
    End Sub

    Public Sub RunItem(ByVal sData As AddRollBackData)

        Try

            If ClaimItem(sData) = False Then
                Exit Sub
            End If

            ExecuteChange()
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try

    End Sub


    ''' <summary>
    ''' IDs in range with no case here are claimed but change nothing.
    ''' </summary>
    Private Sub ExecuteChange()

        Select Case mData.EventId

            Case 12001
                Dim sFsSec As New FsSec(Nothing, New IO.DirectoryInfo(mData.DirPath))
                sFsSec.RemoveAccessRule(mData.NewValue)

            Case 12002
                Dim sFsSec As New FsSec(Nothing, New IO.DirectoryInfo(mData.DirPath))
                sFsSec.AddAccessRule(mData.NewValue)

            Case 12003  'Check Inheritance
                Dim sFsSec As New FsSec(Nothing, New IO.DirectoryInfo(mData.DirPath))
                sFsSec.RemoveInheritance(True, True)

            Case 12004
                Dim sFsSec As New FsSec(Nothing, New IO.DirectoryInfo(mData.DirPath))
                sFsSec.RestoreFromPreserve()

            Case 12005  'Check Restore Inheritance
                Dim sFsSec As New FsSec(Nothing, New IO.DirectoryInfo(mData.DirPath))
                sFsSec.RestoreInheritance(True)

            Case 12006
                Dim sFsSec As New FsSec(Nothing, New IO.DirectoryInfo(mData.DirPath))
                sFsSec.ChangeOwner(mData.NewValue)

            Case 12007  'Remove with preserve
                Dim sFsSec As New FsSec(Nothing, New IO.DirectoryInfo(mData.DirPath))
                sFsSec.RemoveWithPreserve(True)

        End Select

    End Sub

    ''' <summary>
    ''' Marks the record handled before work; otherwise it returns False by default.
    ''' </summary>
    Private Function ClaimItem(ByVal a As AddRollBackData) As Boolean
        If a.IsHandled = True Then
            'Handled already

        ElseIf a.EventId > 12000 AndAlso a.EventId < 13000 Then

            a.IsHandled = True
            mData = a
            Return True

        End If
    End Function


End Class
End Namespace

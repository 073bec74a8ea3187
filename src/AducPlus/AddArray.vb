' Builds an ArrayList of AddInputData items, one per string in Localization.ListCaches.ArrGetList,
' each pairing that string with the shared AddLData. Each item is run through AddTwoItems and then
' AddOneItem. It is kept only if its SubString holds no entry of SymbolsList.
Namespace AducPlus
Public Class AddArray
    Private _addLData As AddLData
    Private _addArray As New ArrayList
    Public Sub New(ByVal sLData As AddLData)
        _addLData = sLData
    End Sub
    ''' <summary>
    ''' The list field is never cleared, so a second call appends a fresh set after the first.
    ''' </summary>
    Public Function GenerateArray() As ArrayList
        GenerateArrayIni()
        Return _addArray
    End Function
    Private Sub GenerateArrayIni()
        For Each subStr As String In Localization.ListCaches.ArrGetList
            CreateArrayItem(subStr)
        Next
    End Sub
    Private Sub CreateArrayItem(ByVal subStr As String)
        Dim sLoc As New AddInputData(_addLData, subStr)
        RunItemGenerators(sLoc)
        ' The filter reads SubString only after both generators have run on the item.
        CheckContainerResults(sLoc)
    End Sub
    Private Sub RunItemGenerators(ByVal inputData As AddInputData)
        Dim gener As New AddTwoItems(inputData)
        gener.DoAll()
        Dim gene1 As New AddOneItem(inputData)
        gene1.DoAll()
    End Sub
    Private Sub CheckContainerResults(ByVal inputData As AddInputData)
        If SubStringContains(inputData.SubString) Then
            Exit Sub
        End If
        _addArray.Add(inputData)
    End Sub
    ''' <summary>
    ''' If no symbol matches, the loop ends without a Return, so the function yields the default
    ''' False.
    ''' </summary>
    Private Function SubStringContains(ByVal subStr As String) As Boolean
        For Each strVal As String In Localization.ListCaches.SymbolsList
            If subStr.Contains(strVal) Then
                Return True
            End If
        Next
    End Function
End Class
End Namespace

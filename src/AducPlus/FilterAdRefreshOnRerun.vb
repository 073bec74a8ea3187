' Calls Reset on every cached FilterAdData of a FilterAdProps when a refresh is requested.
Namespace AducPlus
Public Class FilterAdRefreshOnRerun
    Public FilterAdProps As FilterAdProps
    Private IsRefresh As Boolean
    Public Sub New(ByVal sFilterAdProps As FilterAdProps)
        FilterAdProps = sFilterAdProps
    End Sub
    Public Sub SetForm(ByVal sIsRefresh As Boolean)
        IsRefresh = sIsRefresh
        DoSetForm()
    End Sub
    Private Sub DoSetForm()
        ' Checking ArrIsGathered first keeps ArrThreadItems from starting a directory search just
        ' to reset items.
        If FilterAdProps.ArrIsGathered = False Then Exit Sub
        If IsRefresh = False Then Exit Sub
        RefreshObjects()
    End Sub
    Private Sub RefreshObjects()
        Dim item As FilterAdData
        For Each item In FilterAdProps.ArrThreadItems
            item.Reset()
        Next
    End Sub
End Class
End Namespace

' Carries one directory object through threaded add work: its ADs path, a grid row, a message and
' a done flag. The list item is built from the path on first read unless a constructor supplied
' it.
Namespace AducPlus
Public Class AddAdThreadItem
    Public AdsPath As String
    Public Row As myDataGridViewRow
    Public Message As String
    Public IsDone As Boolean
    Private myLitem As myListViewItem
    Public Sub New(ByVal strAdsPath As String)
        Me.AdsPath = strAdsPath
    End Sub
    Public Sub New(ByVal slItem As myListViewItem)
        lItem = slItem
        Me.AdsPath = slItem.AdsPath
    End Sub
    Public Property lItem() As myListViewItem
        Get
            If myLitem Is Nothing Then myLitem = New ADEntry(AdsPath).RetItem
            Return myLitem
        End Get
        Set(ByVal Value As myListViewItem)
            myLitem = Value
        End Set
    End Property
End Class
End Namespace

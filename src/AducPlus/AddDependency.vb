' Pairs a list view item with a dependency type string, both kept in public writable fields.
Namespace AducPlus
Public Class AddDependency
	Public WmiItem As myListViewItem
	Public DependencyType As String
	Public Sub New(ByVal sWmiItem As myListViewItem, ByVal strDependencyType As String)
		WmiItem = sWmiItem
		DependencyType = strDependencyType
	End Sub
End Class
End Namespace

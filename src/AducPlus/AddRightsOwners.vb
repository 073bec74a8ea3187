Namespace AducPlus
''' <summary>
''' One entry of the rights-owner filter of the ACL reports: the account's SID, its name, the
''' text the combo box shows and the tree node of the account. The all-empty entry with no node
''' stands for no filter.
''' </summary>
Public Class AddRightsOwners
    Public SID As String
    Public Name As String
    Public ShowName As String
    Public Node As myTreeNode

    Public Sub New(ByVal strSID As String, ByVal strName As String, ByVal strShowName As String, ByVal sNode As myTreeNode)
        SID = strSID
        Name = strName
        ShowName = strShowName
        Node = sNode
    End Sub

    Public Overrides Function ToString() As String
        Return ShowName
    End Function
End Class
End Namespace

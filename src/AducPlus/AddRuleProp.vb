Namespace AducPlus
''' <summary>
''' An account named in a folder's access rules, and whether its rule there is inherited.
''' </summary>
Public Class AddRuleProp
    Public Name As String
    Public IsInherited As Boolean

    Public Sub New(ByVal strName As String, ByVal bolIsInherited As Boolean)
        Name = strName
        IsInherited = bolIsInherited
    End Sub
End Class
End Namespace

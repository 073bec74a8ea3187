Namespace AducPlus
''' <summary>
''' One search result: the object's path and the string value of the attribute searched for.
''' </summary>
Public Class AddValueSet
    Public ReadOnly Path As String
    Public ReadOnly Value As String
    Public Sub New(ByVal sPath As String, ByVal sValue As String)
        Path = sPath
        Value = sValue
    End Sub
End Class
End Namespace
